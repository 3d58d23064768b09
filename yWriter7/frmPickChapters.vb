' A modal picker that lets the user choose what to export: a contiguous chapter range, one saved
' preset, or every preset, along with viewpoint, tag, unused-chapter, summary, comment, printer
' and ebook or latex exporter options. The constructor fills the chapter, preset, exporter and
' viewpoint lists from the project, then shows or hides controls according to the Enable flags in
' the caller's clsPickOpts. The OK and All buttons write the user's choices back into that same
' clsPickOpts object and hide the form with OK. Cancel, a failed check or the title-bar close
' leaves the result as Cancel. The ebook-enabled flag and exporter name are also written to the
' project, so the next time the picker opens it restores them. Callers read the options object,
' PrintSettings and the two override flags after the dialog returns.
Imports LibLorbeto.XMLClasses
Imports LibLorbetoWin.modShowError
Imports LibLorbetoWin.Globals.modGlobals
Imports LibYW7
Imports LibYW7.modSubs
Imports yWriter7.YWSubs

Friend Class frmPickChapters
	Inherits System.Windows.Forms.Form
    Private cProject As clsProject
    ''' <summary>
    ''' The constructor replaces this with the caller's object, so every write made by the buttons
    ''' is visible to the caller.
    ''' </summary>
    Private cPickOpts As clsPickOpts = New clsPickOpts
    Private MobiExpID As Integer
    Private EpubExpID As Integer
    Private ExporterNameID As Integer
    Private ExpEnabledID As Integer
    ''' <summary>
    ''' Both flags start True so that combo events raised while the lists are being filled do not
    ''' overwrite the project's stored exporter name. FillFiles turns each flag off once its combo
    ''' is filled.
    ''' </summary>
    Private SuppressEbookExporterUpdate As Boolean = True
    Private SuppressLatexExporterUpdate As Boolean = True
    ''' <summary>
    ''' Only UsePreset sets these overrides, copying them from the preset. OK resets them to False
    ''' first, so a range export always reports False.
    ''' </summary>
    Public ExportEpubOverride As Boolean
    Public ExportMobiOverride As Boolean
    Private Sub EnableTagFilter()
		lblTags.Visible = True
		txtTags.Visible = True
	End Sub
	Private Sub DisableTagFilter()
		lblTags.Visible = False
		txtTags.Visible = False
	End Sub
	Private Sub EnableVPFilter()
		lblVP.Visible = True
		cmbVP.Visible = True
	End Sub
    Private Sub EnableAllPresets()
        optAllPresets.Visible = True
    End Sub
	Private Sub DisableAllPresets()
        optAllPresets.Visible = False
    End Sub
	''' <summary>
	''' The box is unchecked before it is hidden, so a hidden box cannot carry True into
	''' SaveComments when OK is pressed.
	''' </summary>
	Private Sub DisableComments()
		chkIncludeComments.Checked = False
		chkIncludeComments.Visible = False
	End Sub
	Private Sub EnableComments()
		chkIncludeComments.Visible = True
	End Sub
	''' <summary>
	''' The box is unchecked for the same reason, so SaveSummaries stays False while the option is
	''' hidden.
	''' </summary>
	Private Sub DisableSceneSummaries()
        chkIncludeSceneSummaries.Checked = False
		chkIncludeSceneSummaries.Visible = False
	End Sub
	Private Sub EnableSceneSummaries()
		chkIncludeSceneSummaries.Visible = True
	End Sub
	Private Sub DisableVPFilter()
		lblVP.Visible = False
		cmbVP.Visible = False
	End Sub
	Private Sub EnablePrinterSelect()
		lblPrinter.Visible = True
		lblPrinterPrompt.Visible = True
	End Sub
	Private Sub DisablePrinterSelect()
		lblPrinter.Visible = False
		lblPrinterPrompt.Visible = False
	End Sub
    Private Sub DisableMobiEpubSelect()
        chkShowMobiEpubSelect.Visible = False
    End Sub
    ''' <summary>
    ''' Showing the box also restores the project's last enabled state and exporter through
    ''' InitChapterExporter.
    ''' </summary>
    Private Sub EnableMobiEpubSelect()
        chkShowMobiEpubSelect.Visible = True
        InitChapterExporter()
    End Sub
    ''' <summary>
    ''' The latex frame is moved into the chapters group at the ebook checkbox's position. When
    ''' latex is enabled, ProcessPickOpts hides that checkbox.
    ''' </summary>
    Private Sub EnableLatexSelect()
        fraLatex.Parent = GroupBoxChapters
        fraLatex.Left = chkShowMobiEpubSelect.Left
        fraLatex.Top = chkShowMobiEpubSelect.Top
        fraLatex.Visible = True
    End Sub
    Private Sub DisableLatexSelect()
        fraLatex.Visible = False
    End Sub

    ''' <summary>
    ''' FillFiles must run before ProcessPickOpts, because SetCurrentPreset searches the preset
    ''' names that LoadPresets puts into cmbPresets. FillVP must fill cmbVP before OK or All casts
    ''' its selected item. Errors are only logged, and the form still opens with whatever was
    ''' filled.
    ''' </summary>
    Public Sub New(ProjectClass As clsProject,
                   PickOpts As clsPickOpts)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Try
            cProject = ProjectClass
            cPickOpts = PickOpts
            FillFiles()
            FillVP()
            DisplayPrinter()
            ProcessPickOpts()

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
        End Try
    End Sub
    Private Sub ProcessPickOpts()
        If cPickOpts.ShowSecondTabFirst Then
            ' Only the TabIndex values of the two pages are swapped; the selected page is not
            ' changed here.
            TabControl1.TabPages(1).TabIndex = 1
            TabControl1.TabPages(0).TabIndex = 2
        Else
            TabControl1.TabPages(1).TabIndex = 2
            TabControl1.TabPages(0).TabIndex = 1
        End If
        If cPickOpts.EnableAllPresets Then
            EnableAllPresets()
        Else
            DisableAllPresets()
        End If
        If cPickOpts.EnableMobiEpubSelect Then
            EnableMobiEpubSelect()
            DisableLatexSelect()
        Else
            DisableMobiEpubSelect()
        End If
        ' The latex check comes after the ebook check, so when both flags are set the latex frame
        ' is shown and the ebook checkbox is hidden.
        If cPickOpts.EnableLatexSelect Then
            EnableLatexSelect()
            DisableMobiEpubSelect()
        Else
            DisableLatexSelect()
        End If
        If cPickOpts.EnablePrinterSelect Then
            EnablePrinterSelect()
        Else
            DisablePrinterSelect()
        End If
        If cPickOpts.EnableTagFilter Then
            EnableTagFilter()
        Else
            DisableTagFilter()
        End If
        If cPickOpts.EnableVPFilter Then
            EnableVPFilter()
        Else
            DisableVPFilter()
        End If
        ' Checking optPresets fires its CheckedChanged handler, which hides the chapters group and
        ' the All button. The All Presets option is shown again even if EnableAllPresets was off.
        If cPickOpts.UsePreset Then
            SetCurrentPreset(cPickOpts.SelectedEbookPreset)
            optPresets.Checked = True
            EnableAllPresets()
        End If
        If cPickOpts.EnableSceneSummaries Then
            EnableSceneSummaries()
        Else
            DisableSceneSummaries()
        End If
        If cPickOpts.EnableComments Then
            EnableComments()
        Else
            DisableComments()
        End If
    End Sub
    ''' <summary>
    ''' Positions are 1-based, so a project with 12 chapters gives FirstFile 1 and LastFile 12.
    ''' Unlike OK, this leaves SaveSummaries, SaveComments and the latex profile as they already
    ''' were in cPickOpts.
    ''' </summary>
    Private Sub cmdAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAll.Click
        ' INstead of adding all chapters to the collection of chapters
        ' you just want to export, all you need is to select the whole range
        ' And the export function does the rest.
        SaveChapterExporter()
        cmbFirstChapter.SelectedIndex = 0
        cmbLastChapter.SelectedIndex = cmbLastChapter.Items.Count - 1
        cPickOpts.FirstFile = 1
        cPickOpts.LastFile = cmbLastChapter.Items.Count
        cPickOpts.WithUnused = chkUnused.Checked
        cPickOpts.PickedFilename = ""
        cPickOpts.UsePreset = False
        cPickOpts.UseAllPresets = False
        ' As with OK, the ebook box, exporter and viewpoint shown now replace any earlier choice.
        cPickOpts.RunCalibre = chkShowMobiEpubSelect.Checked
        cPickOpts.EbookExporterName = If(cPickOpts.RunCalibre, cmbEbookExporters.Text, "")
        If cPickOpts.RunCalibre Then cPickOpts.EbookRecipeName = cPickOpts.EbookExporterName
        ' The synthetic "All" entry that FillVP adds gives an ID of -1.
        cPickOpts.VPID = CType(cmbVP.SelectedItem, clsCharacter).ID
        FillSelectedIDs()
        ' The tags are split on single spaces, so two spaces in a row produce an empty entry in
        ' the array.
        cPickOpts.colTags = cCol.ArrayToCollection(Me.txtTags.Text.Split(" "))
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub
    ''' <summary>
    ''' Clearing PickedFilename keeps a preset's exporter file from an earlier pick from reaching
    ''' the caller.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Hide()
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        cPickOpts.PickedFilename = ""
    End Sub
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
        ' The project's exporter choice is saved before any check, so it is kept even when a check
        ' below exits early.
        SaveChapterExporter()
        cPickOpts.WithUnused = chkUnused.Checked
        If cPickOpts.EnableLatexSelect Then
            If cmbLatexExporters.Text.Length = 0 Then
                MsgBox("Please select a latex export profile, or create one if necessary.")
                ' OK has no dialog result of its own, so the picker stays open for a profile.
                Exit Sub
            Else
                cProject.MRULatexRecipe = cmbLatexExporters.Text
                cPickOpts.SelectedLatexProfile = cmbLatexExporters.Text
            End If
        End If
        cPickOpts.SaveSummaries = chkIncludeSceneSummaries.Checked
        cPickOpts.SaveComments = chkIncludeComments.Checked
        ExportEpubOverride = False
        ExportMobiOverride = False
        ' For a single preset, UsePreset fills the chapter IDs and exporter fields. It sets Cancel
        ' when it fails, and this line stops OK from going on in that case.
        If optPresets.Checked Then
            cPickOpts.PauseBatch = False
            cPickOpts.UsePreset = True
            cPickOpts.UseAllPresets = False
            UsePreset(cmbPresets.Text)
            If Me.DialogResult = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
        ElseIf optAllPresets.Checked Then
            cPickOpts.PauseBatch = False
            cPickOpts.UsePreset = True
            cPickOpts.UseAllPresets = True
        Else
            cPickOpts.PickedFilename = ""
            cPickOpts.UsePreset = False
            cPickOpts.UseAllPresets = False
            ' Pick the selected range
            cPickOpts.FirstFile = cmbFirstChapter.SelectedIndex + 1
            cPickOpts.LastFile = cmbLastChapter.SelectedIndex + 1
            ' Moved chapter exporter combo to clsproject but want to keep using the form-based variable
            cPickOpts.RunCalibre = chkShowMobiEpubSelect.Checked
            If cPickOpts.RunCalibre Then
                If cmbEbookExporters.Text = "" Then
                    MsgBox("Please select an ebook exporter before trying to create mobi/epub files.")
                    cPickOpts.RunCalibre = False
                    ' A failed check sets Cancel to keep the caller from exporting.
                    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                    Exit Sub
                Else
                    cPickOpts.EbookExporterName = cmbEbookExporters.Text
                    cPickOpts.EbookRecipeName = cPickOpts.EbookExporterName
                    cPickOpts.PauseBatch = chkPause.Checked
                    If chkPause.Checked Then
                        MsgBox("With Pause checked, yWriter will not respond until you close the Calibre command windows.")
                    End If
                End If
            Else
                cPickOpts.RunCalibre = False
                cPickOpts.EbookExporterName = ""
            End If
            FillSelectedIDs()
        End If
        ' This check also runs on the preset paths, where FirstFile and LastFile still hold
        ' whatever values cPickOpts had before. Setting DialogResult on a modal form ends
        ' ShowDialog.
        If cPickOpts.LastFile < cPickOpts.FirstFile Then
            cLang.TransMsgBox("Last file must come after first file. Please change one or the other.")
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Exit Sub
        Else
            cPickOpts.colTags = cCol.ArrayToCollection(Me.txtTags.Text.Split(" "))
            cPickOpts.VPID = CType(cmbVP.SelectedItem, clsCharacter).ID
            Me.Hide()
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub
    ''' <summary>
    ''' Walks positions FirstFile through LastFile and passes each of these 1-based numbers to
    ''' ChapterByIndex. Each chapter's ID is stored as an integer with its text as the key. For
    ''' example, with a range of 2 to 4, chapter 3 unused and WithUnused off, only the IDs of
    ''' chapters 2 and 4 are kept.
    ''' </summary>
    Private Sub FillSelectedIDs()
        Dim FileID As String
        cPickOpts.colPickedChIDs.Clear()
        For i As Integer = cPickOpts.FirstFile To cPickOpts.LastFile
            FileID = CStr(cProject.Chapters.ChapterByIndex(i).ID)
            If cPickOpts.WithUnused = True Or cProject.ChapterByID(CInt(FileID)).Unused = False Then
                cPickOpts.colPickedChIDs.Add(CType(FileID, Integer), FileID)
            End If
        Next
    End Sub
	Private Sub frmPickChapters_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Me.Icon = My.Resources.yWriter7ico
		' Text is translated only for a language other than English; the font and theme are
		' applied in every case.
		If cLang.CurrentLanguage <> "English" Then
			Me.Text = cLang.GetTranslation(Me.Text)
			cLang.TranslateForm(Me)
		End If
		cFormFont.SetFormFont(Me, cUIFont.UIFont)
		modVariables.cTheme.SetTheme(Me)
	End Sub
    ''' <summary>
    ''' Both combos get the same numbered titles in collection order, so entry i in either list is
    ''' chapter number i + 1. An empty project leaves both lists with no selection.
    ''' </summary>
    Private Sub FillFiles()
        Try

            Dim FIndex As Integer = 0
            cmbFirstChapter.Items.Clear()
            cmbLastChapter.Items.Clear()
            For Each FileClass As clsChapter In cProject.Chapters
                FIndex += 1
                cmbFirstChapter.Items.Add(CStr(FIndex) & " - " & FileClass.Title)
                cmbLastChapter.Items.Add(CStr(FIndex) & " - " & FileClass.Title)
            Next FileClass
            If cmbFirstChapter.Items.Count > 0 Then
                cmbFirstChapter.SelectedIndex = 0
                cmbLastChapter.SelectedIndex = cmbLastChapter.Items.Count - 1
            End If
            LoadPresets()
            SuppressEbookExporterUpdate = True
            FillEbookExporterCombo(cProject, cmbEbookExporters)
            SuppressEbookExporterUpdate = False
            SuppressLatexExporterUpdate = True
            FillLatexExporterCombo()
            SuppressLatexExporterUpdate = False
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
        End Try
    End Sub
    Private Sub FillLatexExporterCombo()
        cmbLatexExporters.Items.Clear()
        Try
            ' Load latex exporters: the project's recipes, which the profile form saves and the export reads
            For Each cRecipe As LibYW7.clsLatexRecipe In cProject.cLatexRecipes
                cmbLatexExporters.Items.Add(cRecipe.Key)
            Next
            ' When the stored name is not in the list, FindStringExact returns -1 and the
            ' selection is cleared. Text is then empty, and OK rejects that for latex export.
            Dim intIndex As Integer = cmbLatexExporters.FindStringExact(cProject.MRULatexRecipe)
            cmbLatexExporters.SelectedIndex = intIndex
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
        End Try
    End Sub
    Private Sub SelectCurrentExporter()
        ' Select the current exporter
        If cProject.MRUEbookRecipe <> "" Then
            SetExporterIndex(cProject.MRUEbookRecipe, cmbEbookExporters)
        End If
    End Sub
	Private Sub FillVP()
        cmbVP.Items.Clear()
        Dim [Char] As clsCharacter
        Try
            ' The per-character scene counts are refreshed first, so VPSceneCount is current for
            ' the filter below.
            UpdateScenesPerChar(cProject)
            cmbVP.DisplayMember = "Title"
            ' A placeholder character with ID -1 is added at index 0, followed only by characters
            ' that are the viewpoint of at least one scene. Selecting index 0 ensures that OK
            ' always has an item to cast.
            [Char] = New clsCharacter
            [Char].ID = -1
            [Char].Title = "All"
            cmbVP.Items.Add([Char])
            For Each [Char] In cProject.Chars
                If [Char].VPSceneCount > 0 Then
                    cmbVP.Items.Add([Char])
                End If
            Next
            cmbVP.SelectedIndex = 0
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
        End Try
	End Sub
    Private Sub DisplayPrinter()
        Try
            ' Any error while reading the printer name is ignored, and the label keeps its
            ' designer text.
            lblPrinter.Text = cP.PrinterSettings.PrinterName
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' The label works as a button: it opens the print dialog, and the label is refreshed whatever
    ''' the user chose.
    ''' </summary>
    Private Sub lblPrinter_Click(sender As Object, e As EventArgs) Handles lblPrinter.Click
        Try
            cP.ShowDialog()
            lblPrinter.Text = cP.PrinterSettings.PrinterName
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' This dialog lives as long as the form, so PrintSettings still returns the user's printer
    ''' after the picker is hidden.
    ''' </summary>
    Private cP As PrintDialog = New PrintDialog
    Public ReadOnly Property PrintSettings() As Printing.PrinterSettings
        Get
            Try
                Return cP.PrinterSettings
            Catch ex As Exception
                Throw ex
            End Try

        End Get
    End Property

    ''' <summary>
    ''' Errors are rethrown. FillFiles logs them, while cmdEditPresets logs them and shows them to
    ''' the user.
    ''' </summary>
    Private Sub LoadPresets()
        Try
            cmbPresets.Items.Clear()
            For Each p As clsExport In cProject.cExports
                cmbPresets.Items.Add(p.Title)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub SetCurrentPreset(strPresetName As String)
        Try
            ' An unknown name gives -1, which leaves no preset selected.
            Dim intIndex As Integer = cmbPresets.FindStringExact(strPresetName)
            cmbPresets.SelectedIndex = intIndex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub cmbPresets_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPresets.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' These three option handlers swap which group is visible; the all-presets option hides both
    ''' groups.
    ''' </summary>
    Private Sub optChapters_CheckedChanged(sender As Object, e As EventArgs) Handles optChapters.CheckedChanged
        If optChapters.Checked Then
            GroupBoxChapters.Visible = True
            GroupBoxPresets.Visible = False
        Else
            GroupBoxChapters.Visible = False
            GroupBoxPresets.Visible = True
        End If
    End Sub

    Private Sub optPresets_CheckedChanged(sender As Object, e As EventArgs) Handles optPresets.CheckedChanged
        If optPresets.Checked Then
            cmdAll.Visible = False
            GroupBoxChapters.Visible = False
            GroupBoxPresets.Visible = True
        Else
            cmdAll.Visible = True
            GroupBoxChapters.Visible = True
            GroupBoxPresets.Visible = False
        End If
    End Sub

    Private Sub cmdEditPresets_Click(sender As Object, e As EventArgs) Handles cmdEditPresets.Click
        Try
            Dim frm As frmPresets = New frmPresets(cProject)
            ' The name is kept before the editor opens, because LoadPresets clears the list and
            ' its selection. If the preset was renamed or deleted in the editor, the reselect
            ' finds nothing.
            Dim PresetName as String = cmbPresets.Text
            frm.SetCurrentPreset(PresetName)
            frm.ShowDialog()
            LoadPresets()
            SetCurrentPreset(PresetName)
        Catch ex As Exception
            LogAndShow(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the preset named in cmbPresets. Its AKA entries are chapter IDs as text, and blank
    ''' entries are skipped. A non-numeric entry, a missing chapter or no preset throws, which is
    ''' logged and shown to the user and closes the dialog with Cancel.
    ''' </summary>
    Private Sub UsePreset(Fileonly As String)
        ' Preset only seems to set the variables needed to export this selected range, so much shorter than the original
        Dim Presets As clsExport
        Dim aID As Integer
        Try
            cPickOpts.colPickedChIDs.Clear()
            ' The preset is found by the text in cmbPresets, not by the value passed in.
            aID = cProject.cExports.IDByTitle(cmbPresets.Text, False)
            Presets = cProject.cExports.ByID(aID)
            ' Get the list of AKAs

            For Each strAka As String In Presets.AKAArray
                If strAka.Trim <> "" Then
                    ' Each entry is converted with CInt. Unused chapters are skipped unless
                    ' WithUnused is on; OK sets that flag before calling here.
                    If cPickOpts.WithUnused = True Or cProject.ChapterByID(CInt(strAka)).Unused = False Then
                        cPickOpts.colPickedChIDs.Add(CInt(strAka), strAka)
                    End If
                End If
            Next
            ' RunCalibre is now an output setting, not a preset processing setting
            cPickOpts.PickedFilename = Presets.ExporterFilename
            cPickOpts.RecipeFilenameForPreset = Presets.ExporterFilename
            cPickOpts.RunCalibre = False
            cPickOpts.EbookExporterName = ""
            ' On this path the ebook output follows the preset alone: it is on only when the
            ' preset names an exporter, and the form's checkbox is ignored.
            If Presets.EbookExporter.Length > 0 Then
                cPickOpts.RunCalibre = True
                cPickOpts.EbookExporterName = Presets.EbookExporter
            End If
            cPickOpts.EbookRecipeName = cPickOpts.EbookExporterName
            ExportMobiOverride = Presets.ExportMobiOverride
            ExportEpubOverride = Presets.ExportEpubOverride
            cPickOpts.SelectedEbookPreset = cmbPresets.Text
            ' When the preset names no latex profile, the profile already in cPickOpts is kept.
            If Presets.LatexExporter.Length > 0 Then
                cPickOpts.SelectedLatexProfile = Presets.LatexExporter
            End If
        Catch ex As Exception
            LogAndShow(ex, System.Reflection.MethodBase.GetCurrentMethod)
            ' A failed preset sets Cancel, as the OK handler's own checks do, so nothing is exported.
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End Try

    End Sub

    ''' <summary>
    ''' This handler only acts on checking. When the option is unchecked, the other option's handler
    ''' shows the groups again.
    ''' </summary>
    Private Sub optAllPresets_CheckedChanged(sender As Object, e As EventArgs) Handles optAllPresets.CheckedChanged
        If optAllPresets.Checked Then
            GroupBoxChapters.Visible = False
            cmdAll.Visible = False
            GroupBoxPresets.Visible = False
        End If
    End Sub

    Private Sub chkMobiEpub_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowMobiEpubSelect.CheckedChanged
        fraMobiEpub.Visible = chkShowMobiEpubSelect.Checked
    End Sub

    ''' <summary>
    ''' The list is refilled only when the editor returns OK. Because suppression is off by this
    ''' point, any selection change during the refill is written to the project's stored exporter
    ''' name.
    ''' </summary>
    Private Sub cmdEditMobiEpub_Click(sender As Object, e As EventArgs) Handles cmdEditMobiEpub.Click
        Try
            Dim frm As frmMobiEpub = New frmMobiEpub(cProject, cmbEbookExporters.Text)
            If frm.ShowDialog = DialogResult.OK Then
                FillEbookExporterCombo(cProject, cmbEbookExporters)
            End If
        Catch ex As Exception
            LogAndShow(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    Private Sub InitChapterExporter()
        ' When you display the frmPickChapters form, load the previously selected exporter
        Try
            'CHAPTER EXPORTER
            chkShowMobiEpubSelect.Checked = cProject.MobiEpubEnabled
            SelectCurrentExporter()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
        End Try
    End Sub
    ''' <summary>
    ''' OK and All call this before their checks, so the project keeps the choice even when the
    ''' export is then cancelled.
    ''' </summary>
    Private Sub SaveChapterExporter()
        ' When you hide the frmPickChapters form, save the currently selected exporter
        Try
            'CHAPTER EXPORTER
            cProject.MobiEpubEnabled = chkShowMobiEpubSelect.Checked
            cProject.MRUEbookRecipe = cmbEbookExporters.Text
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
        End Try
    End Sub

    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint

    End Sub

    Private Sub cmbExporters_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbEbookExporters.SelectedIndexChanged
        ' Once FillFiles has finished, each selection the user makes is written straight to the
        ' project.
        If SuppressEbookExporterUpdate = False Then
            cProject.MRUEbookRecipe = cmbEbookExporters.Text
        End If
    End Sub

    Private Sub frmPickChapters_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closing from the title bar reports Cancel (Ok, which Mono also reports as UserClosing,
        ' does not).
        If e.CloseReason = CloseReason.UserClosing AndAlso DialogResult <> DialogResult.OK Then
            Me.DialogResult = DialogResult.Cancel
        End If
    End Sub

    Private Sub cmdEditLatex_Click(sender As Object, e As EventArgs) Handles cmdEditLatex.Click
        Try
            Dim frm As frmLatexProfile = New frmLatexProfile(cProject)
            ' The selected profile's stored text is loaded first. The editor opens only if
            ' DataToForm accepts that text.
            Dim strString As String = ReadLatexExporter(cProject, cmbLatexExporters.Text)
            If frm.DataToForm(strString) Then
                If frm.ShowDialog = DialogResult.OK Then
                    strString = frm.FormToData
                    SaveLatexExporter(cProject, strString)
                    ' The refill reselects the project's stored latex recipe, which is not
                    ' necessarily the profile that was just edited.
                    FillLatexExporterCombo()
                End If
            End If

        Catch ex As Exception
            LogAndShow(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub chkIncludeComments_CheckedChanged(sender As Object, e As EventArgs) Handles chkIncludeComments.CheckedChanged

    End Sub
End Class
