''' <summary>
''' Lets the user choose, edit and save export presets for a project, then runs exports with them.
''' On load, the combo boxes are filled from the project's presets, ebook recipes, LaTeX recipes,
''' chapter sets and tags, and DisplayPreset copies the loaded preset's fields into the controls.
''' LoadedPresetKey links the chosen preset to its entry in cProject.cPresets. Each export button
''' goes through NotifyExport: it checks the tag against the preset's brand name, writes the form
''' back into the preset with SavePreset, and then hands the preset key to clsRunExport. The epub
''' check runs epubcheck under Java and streams its output into the shared fResult window, recording
''' error lines in colErrors and colErrorIDs and setting HasErrors. Closing the form autosaves the
''' preset and remembers it as last used.
''' </summary>
Public Class frmExportSetup

    Event Export(What As LibYW7.eFinalExportType, cRecipe As Exporter.clsRecipe)

    Event SaveDebug()

    Private DefaultLatexCollection As New Dictionary(Of String, String)

    Private CustomLatexCollection As New Dictionary(Of String, String)

    Event Progress(ProgressString As String, Count As Integer, Max As Integer)

    Event Status(strStatus As String, IsError As Boolean)

    Event ErrorCond(ErrorString As String)

    ''' <summary>
    ''' Set to True when the user answers Yes in EpubExportErrors. Only that line sets it, so for
    ''' the rest of this form's life, error strings still reach the results window but no message
    ''' box is shown.
    ''' </summary>
    Private TemporarilyHideCompileMsgs As Boolean = False

    ''' <summary>
    ''' Results window shared by the epub check, the error handlers and FormClosing. The user can
    ''' close it, which disposes it, so the code that shows it creates a new one when needed.
    ''' </summary>
    Private fResult As New LibLorbetoWin.frmListViewer

    ''' <summary>
    ''' Holds the IDs parsed from epubcheck error lines that contain "OEBPS/ID". Each ID is added
    ''' once per matching line.
    ''' </summary>
    Private colErrorIDs As New LibLorbeto.clsCollection(Of String)

    ''' <summary>
    ''' Holds each full epubcheck line that begins with ERROR or FATAL, in the order it arrived.
    ''' </summary>
    Public colErrors As New LibLorbeto.clsCollection(Of String)

    ''' <summary>
    ''' The tag combo index last accepted by the brand check, so a rejected choice can be undone. A
    ''' value of -1 means there is no baseline yet, and the next selection is accepted without a
    ''' check.
    ''' </summary>
    Private _lastCmbTagsIndex As Integer = -1

    ''' <summary>
    ''' Cleared just before each epubcheck run. It is set by cFile_RedirectedOutput when an error
    ''' line arrives or when parsing one fails.
    ''' </summary>
    Private mvarHasErrors As Boolean = False

    Public ReadOnly Property HasErrors As Boolean
        Get
            Return mvarHasErrors
        End Get
    End Property

    ''' <summary>
    ''' The combo lists must be filled before the preset name and its fields are assigned. Otherwise
    ''' the assigned texts would not match any list item.
    ''' </summary>
    Private Sub frmExportSetup_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        LibLorbetoWin.Globals.modGlobals.StandardFormSetup(Me)
        DataToForm()
        cmbPreset.Text = LoadedPresetKey
        DisplayPreset()

    End Sub

    ''' <summary>
    ''' LoadedPresetKey keeps its empty default, so the form opens with no preset name.
    ''' </summary>
    Public Sub New(P As LibYW7.clsProject)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        cProject = P

    End Sub

    ''' <summary>
    ''' Preset must not be Nothing. Only its Key is kept here, and the settings are read at load
    ''' time from cProject.cPresets under that key, so they only appear if the preset is stored in
    ''' the project.
    ''' </summary>
    Public Sub New(P As LibYW7.clsProject, Preset As LibYW7.clsPreset)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        cProject = P
        LoadedPresetKey = Preset.Key

    End Sub

    ''' <summary>
    ''' Refills the tag list from every tag the project's recipes use. It runs at load and again
    ''' after the tag editor closes.
    ''' </summary>
    Private Sub FillTagCombo()

        cmbTags.Items.Clear()

        For Each Tag As String In cProject.AllRecipeTags
            cmbTags.Items.Add(Tag)
        Next

    End Sub

    ''' <summary>
    ''' Copies the preset named by LoadedPresetKey into the controls, and returns without changes if
    ''' the project has no such key. Each optional section's panel visibility follows its checkbox,
    ''' so a disabled section is hidden rather than cleared.
    ''' </summary>
    Private Sub DisplayPreset()

        Try
            If Not cProject.cPresets.Contains(LoadedPresetKey) Then
                Return
            End If

            With cProject.cPresets.ByKey(LoadedPresetKey)
                ' The preset name is set before the tag text. Assigning cmbTags.Text below can
                ' fire cmbTags_SelectedIndexChanged, which checks the new tag against this name.
                cmbPreset.Text = .Key
                If .UseChapterSet Then
                    chkChapters.Checked = True
                    cmbChapterSet.Text = .ChapterSetKey
                    panelChapters.Visible = True
                Else
                    panelChapters.Visible = False
                    chkChapters.Checked = False
                End If

                If .UseTags Then
                    ' The tags box is checked before the tag text is set, because the brand check
                    ' in the tag handler only runs while this box is checked.
                    chkTags.Checked = True
                    cmbTags.Text = .ActiveTag
                    PanelExportTags.Visible = True
                Else
                    PanelExportTags.Visible = False
                    chkTags.Checked = False
                End If

                If .UseCustomCSS Then
                    chkCSS.Checked = True
                    cmbCSS.Text = .CSSFile
                    PanelCSS.Visible = True
                Else
                    chkCSS.Checked = False
                    PanelCSS.Visible = False
                End If

                cmbEpub.Text = .EbookRecipeKey

                cmbLatex.Text = .LatexRecipeKey

            End With

            ' Records the tag shown for this preset as the baseline that the tag handler reverts
            ' to.
            _lastCmbTagsIndex = cmbTags.SelectedIndex
        Catch ex As Exception
            LibLorbetoWin.modShowError.LogAndShow(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub FillPresetList()

        cmbPreset.Items.Clear()

        For Each Preset As LibYW7.clsPreset In cProject.cPresets
            cmbPreset.Items.Add(Preset.Key)
        Next

    End Sub

    Private cProject As LibYW7.clsProject

    Private LoadedPresetKey As String = ""

    ''' <summary>
    ''' Fills all five combo lists from the project's collections. The preset, recipe, chapter-set
    ''' and tag names shown later depend on these lists.
    ''' </summary>
    Private Sub DataToForm()

        FillPresetList()

        FillEpubList()

        FillLatexList()

        FillChapterCombo()

        FillTagCombo()

    End Sub

    ''' <summary>
    ''' Lists the key of each LaTeX recipe in the project. The load sequence uses it.
    ''' </summary>
    Private Sub FillLatexList()

        Dim cRecipe As LibYW7.clsLatexRecipe

        cmbLatex.Items.Clear()

        For Each cRecipe In cProject.cLatexRecipes
            cmbLatex.Items.Add(cRecipe.Key)
        Next

    End Sub

    ''' <summary>
    ''' Fills the LaTeX combo the same way. It is called after a LaTeX recipe is edited or deleted.
    ''' </summary>
    Private Sub FillLatexLists()

        cmbLatex.Items.Clear()

        For Each LatexRecipe As LibYW7.clsLatexRecipe In cProject.cLatexRecipes
            cmbLatex.Items.Add(LatexRecipe.Key)
        Next

    End Sub

    ''' <summary>
    ''' Choosing a preset from the list makes it the loaded one and copies its settings into the
    ''' form. A newly typed name does not change the selected index, so it becomes the loaded preset
    ''' only when SavePreset runs.
    ''' </summary>
    Private Sub cmbPreset_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPreset.SelectedIndexChanged

        LoadedPresetKey = cmbPreset.Text

        DisplayPreset()

    End Sub

    Private Sub FillEpubList()

        Dim cRecipe As LibYW7.clsEpubRecipe

        cmbEpub.Items.Clear()

        For Each cRecipe In cProject.cEpubRecipes
            cmbEpub.Items.Add(cRecipe.Key)
        Next

    End Sub

    ''' <summary>
    ''' LaTeX export needs a stored preset whose LaTeX recipe key resolves. Either check throws an
    ''' ApplicationException, and its message is shown by LogAndShow.
    ''' </summary>
    Private Sub cmdExportToLatex_Click(sender As Object, e As EventArgs) Handles cmdExportToLatex.Click

        Try
            CheckValidPreset()
            Dim currentPreset As LibYW7.clsPreset = cProject.cPresets.ByKey(LoadedPresetKey)
            CheckValidLatex(currentPreset)
            Dim latexRecip As LibYW7.clsLatexRecipe = cProject.cLatexRecipes.ByKey(currentPreset.LatexRecipeKey)
            NotifyExport(LibYW7.eFinalExportType.Latex, LoadedPresetKey)

        Catch ex As Exception
            LibLorbetoWin.modShowError.LogAndShow(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' Accepts the header file either at the path as given or under the DefinedLatexFolder setting.
    ''' For example, "book.tex" passes if it exists at DefinedLatexFolder\book.tex. Otherwise it
    ''' throws.
    ''' </summary>
    Private Sub CheckHeaderExists(latexHeaderFile As String)

        Dim DefaultLatexFolder As String = LibLorbetoWin.Globals.modGlobals.cSettings.sGet("DefinedLatexFolder", "")

        If Not LibLorbetoWin.Globals.modGlobals.cFile.FileExists(latexHeaderFile) Then
            If Not LibLorbetoWin.Globals.modGlobals.cFile.FileExists(IO.Path.Combine(DefaultLatexFolder, latexHeaderFile)) Then
                Throw New ApplicationException("Latex header file " & latexHeaderFile &
                                               " not found, and you don't have a default header file in Project Settings.")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Throws when the preset's LaTeX recipe key finds no recipe, including when the key is unset.
    ''' </summary>
    Private Sub CheckValidLatex(currentPreset As LibYW7.clsPreset)
        If cProject.cLatexRecipes.ByKey(currentPreset.LatexRecipeKey) Is Nothing Then
            Throw New ApplicationException("Please choose a valid Latex recipe")
        End If
    End Sub

    ''' <summary>
    ''' Checks LoadedPresetKey, which changes only when a preset is selected, saved or deleted. A
    ''' name that is typed but not saved therefore fails this check.
    ''' </summary>
    Private Sub CheckValidPreset()
        If Not cProject.cPresets.Contains(LoadedPresetKey) Then
            Throw New ApplicationException("Please choose a preset, or save the one you've just created.")
        End If
    End Sub

    ''' <summary>
    ''' Opens the chapter-set editor on the current set when its name is known, and on a blank
    ''' editor otherwise. Afterward the list is refilled and the editor's final set is selected, so
    ''' new or renamed sets appear.
    ''' </summary>
    Private Sub cmdEditChapters_Click(sender As Object, e As EventArgs) Handles cmdEditChapters.Click

        Try
            Dim fChapterSet As frmChapterSet
            If cmbChapterSet.Text = "" Then
                fChapterSet = New frmChapterSet(cProject)
            ElseIf cProject.colChapterSets.Contains(cmbChapterSet.Text) Then
                Dim cIDSet As LibYW7.clsChIDSet = cProject.ChapterSet(cmbChapterSet.Text)
                fChapterSet = New frmChapterSet(cProject, cIDSet.Name)
            Else
                fChapterSet = New frmChapterSet(cProject)
            End If

            fChapterSet.ShowDialog()

            ' Read before refilling, because FillChapterCombo clears the items.
            Dim ChapterSetKey As String = fChapterSet.cmbChapterSet.Text
            FillChapterCombo()
            cmbChapterSet.Text = ChapterSetKey

        Catch ex As Exception
            LibLorbetoWin.Globals.modGlobals.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' A preset name that is not blank is saved automatically. If SavePreset returns False, the
    ''' close is cancelled; an exception from SavePreset is not caught here. Clearing the name, for
    ''' example after deleting a preset, skips the autosave.
    ''' </summary>
    Private Sub frmExportSetup_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'Autosave preset before exiting
        If cmbPreset.Text.Trim.Length > 0 AndAlso Not SavePreset() Then
            e.Cancel = True
            Return
        End If

        ' Remember last used preset.
        If cProject.cPresets.Contains(LoadedPresetKey) Then cProject.SetLastUsedPreset(LoadedPresetKey)

        ' Hiding the results window can throw if it has already been disposed. Any exception is
        ' ignored so that closing goes on.
        Try
            fResult.Hide()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' No preset or recipe check is made here. NotifyExport's SavePreset creates the preset from
    ''' the typed name if it is not stored yet.
    ''' </summary>
    Private Sub cmdExportToEpub_Click(sender As Object, e As EventArgs) Handles cmdExportToEpub.Click

        Try
            NotifyExport(LibYW7.eFinalExportType.Epub, LoadedPresetKey)

        Catch ex As Exception
            LibLorbetoWin.modShowError.LogAndShow(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' Validates that Export Tags combo matches the branding in the preset name.
    ''' If "Kindle", "Kobo", "Rakuten", "Google" or "Wide" is in the preset name, the tag must match.
    ''' </summary>
    ''' <returns>True if valid to proceed, False if a mismatch is detected.</returns>
    Public Function ValidateExportParameters() As Boolean
        ' Only enforce validation if tags are enabled
        If chkTags.Checked = False Then Return True

        Dim tagSelected As String = cmbTags.Text.Trim()
        Dim presetName As String = cmbPreset.Text.Trim()

        ' Branding protection
        Dim restrictedTerms As String() = {"kindle", "kobo", "rakuten", "google", "wide"}
        Dim requiredTerm As String = ""

        ' The first term in array order that matches wins. For example, "Kobo Wide" yields "kobo".
        ' The match is a case-insensitive substring test, so "My Kindle Epub" requires "kindle".
        For Each term As String In restrictedTerms
            If presetName.IndexOf(term, StringComparison.OrdinalIgnoreCase) >= 0 Then
                requiredTerm = term
                Exit For
            End If
        Next

        ' Mismatch detection: 
        ' If Preset has a brand name, the Export Tag must match EXACTLY that brand
        If Not String.IsNullOrEmpty(requiredTerm) Then
            ' The whole tag must equal the term, ignoring case. For a Kindle preset, "KINDLE"
            ' passes but "Kindle US" fails, and so does a blank tag.
            Dim selectedLower As String = tagSelected.ToLower()
            ' Rakuten and Kobo are treated as equivalents
            If selectedLower = "rakuten" Then selectedLower = "kobo"
            ' Both sides are mapped to "kobo", so a "Rakuten Epub" preset accepts a "Kobo" tag and
            ' a Kobo preset accepts "Rakuten".
            If requiredTerm = "rakuten" Then requiredTerm = "kobo"

            If selectedLower <> requiredTerm Then
                MessageBox.Show($"Mismatch detected! Preset '{presetName}' is configured for '{requiredTerm.ToUpper()}', " &
                                $"but tag '{tagSelected}' is selected. Export cancelled to protect store links.",
                                "Export Protection", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Order matters: check the brand first, then save the form into the preset, then run the
    ''' export. clsRunExport is given only the key, so it works from the stored preset. The export
    ''' uses LoadedPresetKey, which SavePreset has just set to the trimmed combo text. A failed
    ''' brand check returns quietly after its own message box.
    ''' </summary>
    Private Sub NotifyExport(FinalOutputType As LibYW7.eFinalExportType, PresetKey As String)
        ' Validation: Tags vs Preset Branding

        Try
            If Not ValidateExportParameters() Then Return

            ' SavePreset returns False only for a blank name, after showing its own message. This
            ' exception then reaches the button's handler and is shown there.
            If Not SavePreset() Then Throw New Exception("Could not save preset")
            Dim MyExportEngine As New clsRunExport
            MyExportEngine.DoExport(cProject, FinalOutputType, LoadedPresetKey, True)
        Catch ex As Exception
            ' Rethrown so that the calling button handler logs it and shows it to the user.
            Throw
        End Try

    End Sub

    Private Sub Exporter_Status(Percentage As Integer, Message As String)

    End Sub

    ''' <summary>
    ''' Shows the results window, replacing it if it is Nothing, disposed, or fails to show. Then it
    ''' appends each error string in order.
    ''' </summary>
    Private Sub Exporter_ErrorCond(ErrorList As List(Of String))
        ' Ensure the results window exists; recreate if disposed
        Try
            If fResult Is Nothing Then
                fResult = New LibLorbetoWin.frmListViewer()
            ElseIf fResult.IsDisposed Then
                fResult = New LibLorbetoWin.frmListViewer()
            End If

            fResult.Show()
        Catch ex As Exception
            ' If Show() throws for any reason, create a fresh window and show it
            fResult = New LibLorbetoWin.frmListViewer()
            fResult.Show()
        End Try

        For Each resultString As String In ErrorList
            fResult.DataToForm(resultString)
        Next
    End Sub

    ''' <summary>
    ''' Lists each chapter set by name, which is also the key the edit button looks up.
    ''' </summary>
    Private Sub FillChapterCombo()

        cmbChapterSet.Items.Clear()

        Dim cChIDSet As LibYW7.clsChIDSet

        For Each cChIDSet In cProject.colChapterSets
            cmbChapterSet.Items.Add(cChIDSet.Name)
        Next

    End Sub

#Region "Export Methods"

    ''' <summary>
    ''' Returns a new exporter that has already gathered the project's text for the given output
    ''' type, so that RunExport can write it.
    ''' </summary>
    Private Function InitialDataGather(PresetKey As String, cRecipe As Exporter.clsRecipe,
                                       Type As LibYW7.eGenerateType) As Exporter.clsExporter

        'Adds the text to the recipe.
        '     - Determines what chapters are required, based on the recipe (including tag filtering)
        '     - Removes chapters without section tags or not matching
        '     - Removes sections without section tags or not matching
        '     - Creates a html version of each chapter

        Dim Exporter As New Exporter.clsExporter
        Exporter.InitialGatherData(Recipe:=cRecipe, ProjectFilename:=cProject.FileWithPath, OutputType:=Type)

        Return Exporter
    End Function

    ''' <summary>
    ''' The base output path is the project file name without its extension, plus " [new]", inside
    ''' the project's export folder. For example, project Tale.yw7 gives ExportFolder\Tale [new],
    ''' and the format's suffix is added below.
    ''' </summary>
    Private Sub RunExport(Exporter As Exporter.clsExporter, Recipe As Exporter.clsRecipe, What As LibYW7.eFinalExportType)

        ' Clears the shared debug buffer so that it holds only this run's output.
        yWriter7.Exporter.modGlobals.sbGlobalDebug.Clear()

        Try
            'Run the conversion.
            Dim NewFileName As String = LibLorbetoWin.Globals.modGlobals.cFile.FileOnly(LibLorbetoWin.Globals.modGlobals.cFile.FileWithoutExt(cProject.FileWithPath)).Trim()
            Dim NewFileWithPath As String = IO.Path.Combine(cProject.ExportFolder, NewFileName & " [new]")

            Select Case What

                Case LibYW7.eFinalExportType.Latex
                    ' If the recipe has no header content, the built-in A4 proofing header is used
                    ' and the file is named "Tale [new] A4 Proof.tex". Otherwise the LaTeX recipe
                    ' key is appended, for example "Tale [new] Trade.tex".
                    If Recipe.LatexHeaderContent.Length = 0 Then
                        Recipe.LatexHeaderContent = My.Resources.Latex_A4_Proofing
                        NewFileWithPath = NewFileWithPath & " A4 Proof"
                    Else
                        NewFileWithPath = NewFileWithPath & " " & Recipe.LatexRecipe.Key
                    End If

                    Dim texFilename As String = NewFileWithPath & ".tex"
                    DoOutput(Exporter, texFilename, LibYW7.eGenerateType.Latex)
                    ' Opens the .tex file with whatever program the system associates with it.
                    LibLorbetoWin.Globals.modGlobals.cFile.RunFile(texFilename)

                Case LibYW7.eFinalExportType.Epub
                    If Recipe.EpubRecipe IsNot Nothing Then
                        ' The epub name comes from the ebook recipe key with illegal file-name
                        ' characters removed. If nothing is left, it falls back to the project
                        ' file name.
                        NewFileName = LibLorbetoWin.Globals.modGlobals.cFile.RemoveIllegalChars(Recipe.EpubRecipe.Key)

                        If NewFileName.Length = 0 Then
                            NewFileName = LibLorbetoWin.Globals.modGlobals.cFile.FileOnly(LibLorbetoWin.Globals.modGlobals.cFile.FileWithoutExt(cProject.FileWithPath)).Trim()
                        End If
                        Dim ThisTag As String = Recipe.Preset.ActiveTag
                        If Not NewFileName.ToLower.Trim.Contains(ThisTag.ToLower) Then
                            NewFileName = Replace(NewFileName, ThisTag, "", 1, -1, CompareMethod.Text).Trim
                        End If

                        Dim strDated As String = "- [new] " & Format(Now.Date, "yyyy-MM-dd")
                        strDated = ThisTag & strDated
                        ' With key "Tale" and tag "Kindle", this gives "Tale -Kindle- [new] ",
                        ' then today's date as yyyy-MM-dd, then ".epub". Any doubled spaces are
                        ' then collapsed.
                        Dim EpubFilename As String = NewFileName & " -" & strDated.Trim & ".epub"
                        ' And then strip double spaces (but really these should not be added in the first place)
                        EpubFilename = LibLorbetoWin.Globals.modGlobals.cText.RemoveDblSpaces(EpubFilename)
                        ' The built-in ebook stylesheet is passed to ExportEpub as the default
                        ' CSS.
                        Dim DefaultCSS As String = My.Resources.CSSEbook

                        Exporter.ExportFileWithPath = IO.Path.Combine(cProject.MakeEbookExportPath(), EpubFilename)
                        Exporter.ExportEpub(Recipe, DefaultCSS)

                        ' Opens the ebook export folder and then the new epub itself.
                        LibLorbetoWin.Globals.modGlobals.cFile.RunFile(cProject.MakeEbookExportPath())

                        LibLorbetoWin.Globals.modGlobals.cFile.RunFile(IO.Path.Combine(cProject.MakeEbookExportPath(), EpubFilename))
                        '------ Try running optional code after Epub generated
                        Dim strRunAfterGeneratingEpub As String = LibLorbetoWin.Globals.modGlobals.cSettings.sGet("RunAfterGeneratingEpub", "")
                        ' An optional external program runs only when its setting is a path to an
                        ' existing file. It runs hidden, in its own folder, with the arguments
                        ' from RunAfterGeneratingEpubParams.
                        If strRunAfterGeneratingEpub.Length > 0 And LibLorbetoWin.Globals.modGlobals.cFile.FileExists(strRunAfterGeneratingEpub) = True Then
                            LibLorbetoWin.Globals.modGlobals.cFile.RunFileHidden(strRunAfterGeneratingEpub, LibLorbetoWin.Globals.modGlobals.cFile.PathOnly(strRunAfterGeneratingEpub), LibLorbetoWin.Globals.modGlobals.cSettings.sGet("RunAfterGeneratingEpubParams", ""))
                        End If
                        ' Validation runs last, on the finished file at the same path the exporter
                        ' wrote.
                        EpubCheck(IO.Path.Combine(cProject.MakeEbookExportPath(), EpubFilename))
                    Else
                        MsgBox("Epub recipe was not set.")
                    End If
                ' The remaining formats share DoOutput and differ only in file extension and
                ' generate type.
                Case LibYW7.eFinalExportType.Html
                    Dim htmlFile As String = NewFileWithPath + ".html"
                    DoOutput(Exporter, htmlFile, LibYW7.eGenerateType.Html)
                Case LibYW7.eFinalExportType.Doc
                    Dim docxFile As String = NewFileWithPath + ".docx"
                    DoOutput(Exporter, docxFile, LibYW7.eGenerateType.Doc)
                Case LibYW7.eFinalExportType.Rtf
                    Dim rtfFile As String = NewFileWithPath + ".rtf"
                    DoOutput(Exporter, rtfFile, LibYW7.eGenerateType.Rtf)
                Case LibYW7.eFinalExportType.Text
                    Dim textFile As String = NewFileWithPath + ".txt"
                    DoOutput(Exporter, textFile, LibYW7.eGenerateType.Text)
                Case LibYW7.eFinalExportType.Markup
                    ' The double extension keeps markup output apart from plain text output, which
                    ' uses ".txt".
                    Dim markupFile As String = NewFileWithPath & ".markup.txt"
                    DoOutput(Exporter, markupFile, LibYW7.eGenerateType.Markup)
                Case Else
                    MsgBox("Unknown exporter Type: " & What.ToString)

            End Select

        Catch ex As Exception
            ' Any failure is logged and shown here and is not rethrown, so the caller does not
            ' learn about it.
            LibLorbetoWin.modShowError.LogAndShow(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' Erases any existing file at the target first, then exports to it and opens the folder that
    ''' contains it.
    ''' </summary>
    Private Sub DoOutput(exporter As Exporter.clsExporter, outputFile As String, GenType As LibYW7.eGenerateType)

        LibLorbetoWin.Globals.modGlobals.cFile.EraseFile(outputFile)
        exporter.ExportFileWithPath = outputFile
        exporter.Export()
        LibLorbetoWin.Globals.modGlobals.cFile.RunFile(LibLorbetoWin.Globals.modGlobals.cFile.PathOnly(outputFile))

    End Sub

    ''' <summary>
    ''' Runs only when the DoEpubCheck setting is True and EpubCheckPath is set. EpubCheckPath is
    ''' treated as the folder that holds epubcheck.jar. An empty path turns the check off quietly.
    ''' If the check is enabled but the jar is missing, the problem is logged and a
    ''' FileNotFoundException is thrown.
    ''' </summary>
    Private Sub EpubCheck(EpubFilename As String)

        Dim DoEpubCheck As Boolean = LibLorbetoWin.Globals.modGlobals.cSettings.sGet("DoEpubCheck", False)
        Dim EpubCheckJar As String = LibLorbetoWin.Globals.modGlobals.cSettings.sGet("EpubCheckPath", "")

        Dim CheckJarFile As String = ""
        If DoEpubCheck = True Then
            If EpubCheckJar.Length = 0 Then
                DoEpubCheck = False
            Else
                CheckJarFile = IO.Path.Combine(EpubCheckJar, "epubcheck.jar")
                If LibLorbetoWin.Globals.modGlobals.cFile.FileExists(CheckJarFile) = False Then
                    LibLorbetoWin.Globals.modGlobals.cLog.Add("You're requesting an epub check after compile, but epubcheck.jar cannot be found.")
                    Throw New IO.FileNotFoundException("epubcheck.jar cannot be found.", CheckJarFile)
                End If
            End If
        End If

        If DoEpubCheck = True Then
            Try
                fResult.Show()
            Catch ex As Exception
                fResult = New LibLorbetoWin.frmListViewer
                fResult.Show()
            End Try
            fResult.Text = "Ebook Export: " & EpubFilename
            fResult.DataToForm("")
            fResult.DataToForm($"Checking {cProject.Title}...")
            fResult.DataToForm($"Output file: {LibLorbetoWin.Globals.modGlobals.cFile.FileOnly(EpubFilename)}...")
            ' Lets the window paint its header lines before the blocking run below.
            Application.DoEvents()
            ' The handler is attached only for this run, so output from other cFile runs is not
            ' sent to this window.
            AddHandler LibLorbetoWin.Globals.modGlobals.cFile.RedirectedOutput, AddressOf cFile_RedirectedOutput

            mvarHasErrors = False
            ' Runs java.exe with a 1024 KB thread stack size. Both paths are quoted so that spaces
            ' in them survive.
            LibLorbetoWin.Globals.modGlobals.cFile.RunWithWaitAndRedirectOutput("java.exe", $"-Xss1024k -jar {LibLorbetoWin.Globals.modGlobals.cText.AddDoubleQuotes(CheckJarFile)} {LibLorbetoWin.Globals.modGlobals.cText.AddDoubleQuotes(EpubFilename)}")

            RemoveHandler LibLorbetoWin.Globals.modGlobals.cFile.RedirectedOutput, AddressOf cFile_RedirectedOutput
        End If

    End Sub

    ''' <summary>
    ''' This handler can be called off the UI thread, so writes to the window are sent through
    ''' BeginInvoke when needed.
    ''' </summary>
    Private Sub cFile_RedirectedOutput(strLine As String, IsError As Boolean)
        If fResult IsNot Nothing AndAlso Not fResult.IsDisposed Then
            If fResult.InvokeRequired Then
                fResult.BeginInvoke(Sub() fResult.DataToForm(strLine))
            Else
                fResult.DataToForm(strLine)
            End If
        End If

        ' Errors are recognised by a case-sensitive line prefix. For example, "ERROR(RSC-005):
        ' ..." counts, while "WARNING(...)" does not.
        Dim ErrorInEpub As Boolean = strLine.StartsWith("ERROR") OrElse strLine.StartsWith("FATAL")
        ' The status event is raised and the line is logged for every line, whether or not it is
        ' an error.
        RaiseEvent Status(strLine, IsError)
        LibLorbetoWin.Globals.modGlobals.cLog.Add(If(IsError, $"[StdErr] {strLine}", strLine))

        If ErrorInEpub Then
            mvarHasErrors = True
            colErrors.Add(strLine, "", Nothing, Nothing)
            Try
                Dim ErrorID As String = ""
                ' The ID is the text between "OEBPS/ID" and the next ".". For example,
                ' ".../OEBPS/ID12.xhtml(3,4): ..." yields "12".
                Dim startTag As String = "OEBPS/ID"
                Dim startPos = strLine.IndexOf(startTag)

                If startPos >= 0 Then
                    Dim idStart = startPos + startTag.Length
                    Dim idEnd = strLine.IndexOf(".", idStart)

                    ' If no "." follows the tag, or one follows right after it, the ID stays empty
                    ' and nothing further is raised for this line.
                    If idEnd > idStart Then
                        ErrorID = strLine.Substring(idStart, idEnd - idStart)
                    End If

                    If Not String.IsNullOrEmpty(ErrorID) Then
                        RaiseEvent ErrorCond($"Epub error in OEBPS ID {ErrorID}")
                        LibLorbetoWin.Globals.modGlobals.cLog.Add($"Epub error in OEBPS ID {ErrorID}")
                        colErrorIDs.Add(ErrorID, "", Nothing, Nothing)
                    End If
                Else
                    ' Error lines without an OEBPS ID are reported in full instead.
                    RaiseEvent ErrorCond($"Epub error {strLine}")
                    LibLorbetoWin.Globals.modGlobals.cLog.Add($"Epub error {strLine}")
                End If

            Catch ex As Exception
                ' A parsing failure still counts as an error for HasErrors.
                mvarHasErrors = True
                LibLorbetoWin.Globals.modGlobals.cLog.Add($"Parsing error in redirect handler: {ex.Message}")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Selects the first item, and does nothing when the list is empty.
    ''' </summary>
    Private Sub SetToFirst(CMB As ComboBox)

        If CMB.Items.Count > 0 Then
            CMB.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Edits the LaTeX recipe named in the combo, or a new recipe if that name is unknown. The
    ''' form's values are written back only if DataToForm succeeds and the dialog returns OK. The
    ''' list is then refilled and the recipe selected by its key.
    ''' </summary>
    Private Sub cmdEditLatexHeader_Click(sender As Object, e As EventArgs) Handles cmdEditLatexHeader.Click

        Try
            Dim fLatexRecipe As New frmEditLatexRecipe(cProject)
            Dim cRecipe As LibYW7.clsLatexRecipe
            If cProject.cLatexRecipes.Contains(cmbLatex.Text) Then
                cRecipe = cProject.cLatexRecipes.ByKey(cmbLatex.Text)
            Else
                cRecipe = New LibYW7.clsLatexRecipe
            End If
            Dim result As Boolean
            result = fLatexRecipe.DataToForm(cRecipe)

            If result = True Then
                result = (fLatexRecipe.ShowDialog = DialogResult.OK)
            End If
            If result = True Then
                fLatexRecipe.FormToData(cRecipe)
                cProject.cLatexRecipes.Add(cRecipe, "")
                FillLatexLists()
                cmbLatex.Text = cRecipe.Key
            End If
        Catch ex As Exception
            LibLorbetoWin.Globals.modGlobals.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            MsgBox(ex.Message)

        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Passes the selected recipe object, or a new one, to the editor. After OK, the list is
    ''' refilled and the item matching the editor's name is selected. If no item matches,
    ''' FindStringExact returns -1 and the selection is cleared.
    ''' </summary>
    Private Sub cmdEditEpub_Click(sender As Object, e As EventArgs) Handles cmdEditEpub.Click

        Dim fEpubRecipe As frmEditBookDetails

        Try
            Dim cEpubRecipe As LibYW7.clsEpubRecipe

            If cProject.cEpubRecipes.Contains(cmbEpub.Text) Then
                cEpubRecipe = cProject.cEpubRecipes.ByKey(cmbEpub.Text)
            Else
                cEpubRecipe = New LibYW7.clsEpubRecipe
            End If
            fEpubRecipe = New frmEditBookDetails(cProject, cEpubRecipe)
            If fEpubRecipe.ShowDialog = DialogResult.OK Then
                FillEpubList()
                cmbEpub.SelectedIndex = cmbEpub.FindStringExact(fEpubRecipe.txtRecipeName.Text)
            End If
        Catch ex As Exception
            LibLorbetoWin.modShowError.LogAndShow(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub cmdExportToHtml_Click(sender As Object, e As EventArgs) Handles cmdExportToHtml.Click

        Try
            NotifyExport(LibYW7.eFinalExportType.Html, LoadedPresetKey)
        Catch ex As Exception
            LibLorbetoWin.modShowError.LogAndShow(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub cmdEditTags_Click(sender As Object, e As EventArgs) Handles cmdEditTags.Click

        Dim f As New frmEditExporterTags(cProject)
        f.ShowDialog()
        FillTagCombo()

    End Sub

    ''' <summary>
    ''' The project is asked to save only after the preset itself saved. The status message is
    ''' cleared later by TimerClearStatus.
    ''' </summary>
    Private Sub cmdSavePreset_Click(sender As Object, e As EventArgs) Handles cmdSavePreset.Click

        If SavePreset() Then
            cProject.RequestSave()
            lblStatus.Text = "Preset saved as " & cmbPreset.Text
        End If

    End Sub

    ''' <summary>
    ''' Writes the form into the preset with the trimmed name, creating and adding that preset if it
    ''' is not stored yet. It returns False only for a blank name. Any other failure is rethrown to
    ''' the caller.
    ''' </summary>
    Private Function SavePreset() As Boolean

        Dim Response As Boolean

        Try
            Dim PresetKey As String = cmbPreset.Text

            If PresetKey.Trim.Length = 0 Then
                MsgBox("You need to supply a preset name")
                cmbPreset.Focus()
                Return False
            End If

            ' Ensure we are working with a preset where known. We'll be saving this on close.
            LoadedPresetKey = PresetKey.Trim

            Dim Preset As LibYW7.clsPreset
            ' The lookup uses the trimmed name, so " Tale " and "Tale" refer to the same preset.
            If cProject.cPresets.Contains(LoadedPresetKey) Then
                Preset = cProject.cPresets.ByKey(LoadedPresetKey)
            Else
                Preset = New LibYW7.clsPreset
                Preset.Name = LoadedPresetKey
                cProject.cPresets.Add(Preset, LoadedPresetKey)
            End If

            ' Refilled so that a newly created name appears in the list.
            FillPresetList()

            Preset.UseChapterSet = chkChapters.Checked
            ' When a section is unchecked, only its Use flag is cleared. ChapterSetKey and CSSFile
            ' keep their old values for the next time the section is turned on.
            If chkChapters.Checked Then Preset.ChapterSetKey = cmbChapterSet.Text

            Preset.UseTags = chkTags.Checked
            If chkTags.Checked Then
                Preset.ActiveTag = cmbTags.Text
            Else
                ' The tag is cleared when tags are off. The active tag also becomes part of the
                ' epub file name.
                Preset.ActiveTag = ""
            End If

            Preset.UseCustomCSS = chkCSS.Checked
            If chkCSS.Checked Then Preset.CSSFile = cmbCSS.Text

            ' If no list item is selected, for example when a name that matches no recipe was
            ' typed, an empty key is stored instead of that text.
            If cmbEpub.SelectedItem Is Nothing Then
                Preset.EbookRecipeKey = ""
            Else
                Preset.EbookRecipeKey = cmbEpub.Text
            End If

            If cmbLatex.SelectedItem Is Nothing Then
                Preset.LatexRecipeKey = ""
            Else
                Preset.LatexRecipeKey = cmbLatex.Text
            End If

            If chkCSS.Checked Then
                Preset.UseCustomCSS = True
                Preset.CSSFile = cmbCSS.Text
            Else
                Preset.UseCustomCSS = False

            End If

            cProject.SetLastUsedPreset(Preset.Key) 'Add (if not there) and set LastUsed to starting preset.
            Response = True

        Catch ex As Exception
            Throw
        End Try

        Return Response

    End Function

#Region "Error Handling"

    ''' <summary>
    ''' [Optional Sub] Handles errors raised during export. Adds them to the results window and displays them.
    ''' </summary>
    Private Sub EpubExportErrors(ErrorString As String)

        fResult.DataToForm(ErrorString)

        ' After a Yes, later errors skip the prompt for as long as the form exists.
        If TemporarilyHideCompileMsgs = False Then

            If vbYes = MsgBox(ErrorString & vbCrLf & "Hide this message for the rest of this compile?", MsgBoxStyle.YesNo) Then
                TemporarilyHideCompileMsgs = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' Every status line goes to the results window and the console, and error lines are also
    ''' logged. DoEvents keeps the window responsive during long runs.
    ''' </summary>
    Private Sub EpubExportStatus(strStatus As String, IsError As Boolean)

        fResult.DataToForm(strStatus)
        Console.WriteLine(strStatus)

        If IsError = True Then
            LibLorbetoWin.Globals.modGlobals.cLog.Add(strStatus)
        End If

        Application.DoEvents()

    End Sub

#End Region

    Private Sub cmdDebug_Click(sender As Object, e As EventArgs)

        RaiseEvent SaveDebug()

    End Sub

    ''' <summary>
    ''' Removes the preset under the combo's text as it stands. It then clears both the name and
    ''' LoadedPresetKey, so closing the form afterward does not autosave it again.
    ''' </summary>
    Private Sub cmdDeletePreset_Click(sender As Object, e As EventArgs) Handles cmdDeletePreset.Click

        If MsgBox("Delete this preset?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            If cProject.cPresets.Contains(cmbPreset.Text) Then
                cProject.cPresets.Remove(cmbPreset.Text)
            End If

            cmbPreset.Text = ""
            LoadedPresetKey = ""
            FillPresetList()

        End If


    End Sub


    ''' <summary>
    ''' Needs a selected recipe. After deletion the first remaining recipe is selected, and a preset
    ''' picks up that change only when it is next saved.
    ''' </summary>
    Private Sub cmdDeleteEpub_Click(sender As Object, e As EventArgs) Handles cmdDeleteEpub.Click

        If cmbEpub.SelectedItem Is Nothing Then Exit Sub
        If MsgBox("Delete this epub setup?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            cProject.cEpubRecipes.Remove(cmbEpub.Text)
            FillEpubList()
            SetToFirst(cmbEpub)

        End If

    End Sub

    ''' <summary>
    ''' Needs a selected LaTeX recipe, then refills the list without choosing a new one.
    ''' </summary>
    Private Sub cmdDeleteLatex_Click(sender As Object, e As EventArgs)

        If cmbLatex.SelectedItem Is Nothing Then Exit Sub
        If MsgBox("Delete this Latex setup?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            cProject.cLatexRecipes.Remove(cmbLatex.Text)
            FillLatexLists()

        End If

    End Sub

    ''' <summary>
    ''' Undoes a tag choice that conflicts with a brand term in the preset name and explains why.
    ''' The check runs only while tags are enabled and a baseline index exists.
    ''' </summary>
    Private Sub cmbTags_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTags.SelectedIndexChanged

        Dim Mismatch As Boolean = False

        If chkTags.Checked Then
            ' With no valid baseline, such as the first selection after the list is filled, the
            ' choice is accepted and recorded without a check.
            If _lastCmbTagsIndex < 0 OrElse _lastCmbTagsIndex >= cmbTags.Items.Count Then
                _lastCmbTagsIndex = cmbTags.SelectedIndex
                Return
            End If

            ' A Static local keeps its value between calls. Setting SelectedIndex below fires this
            ' handler again, and this flag makes that nested call do nothing.
            Static IsReverting As Boolean = False

            If Not IsReverting Then
                Dim tagSelected As String = cmbTags.Text.Trim()
                Dim presetName As String = cmbPreset.Text.Trim()

                ' This list has eight brand terms. The first one found in the preset name decides
                ' the tag that is required.
                Dim restrictedTerms As String() = {"kindle", "kobo", "rakuten", "google", "wide", "apple", "itunes", "nook"}
                Dim requiredTerm As String = ""

                For Each term As String In restrictedTerms
                    If presetName.IndexOf(term, StringComparison.OrdinalIgnoreCase) >= 0 Then
                        requiredTerm = term
                        Exit For
                    End If
                Next

                Dim selectedLower As String = tagSelected.ToLower()
                ' Rakuten and Kobo are treated as equivalents
                If selectedLower = "rakuten" Then selectedLower = "kobo"
                If requiredTerm = "rakuten" Then requiredTerm = "kobo"

                ' Names without a brand term accept any tag. For example, "Kindle Epub" with
                ' "Google" chosen reverts to the previous tag and shows the message.
                If Not String.IsNullOrEmpty(requiredTerm) AndAlso selectedLower <> requiredTerm Then
                    Mismatch = True
                    IsReverting = True
                    cmbTags.SelectedIndex = _lastCmbTagsIndex
                    IsReverting = False
                Else
                    _lastCmbTagsIndex = cmbTags.SelectedIndex
                End If

                If Mismatch Then
                    MsgBox($"The current preset name contains '{requiredTerm.ToUpper()}'. You cannot select '{tagSelected}' unless you rename the preset first.")
                End If
            End If
        End If

    End Sub


#Region "Export Buttons"

    Private Sub cmdExportText_Click(sender As Object, e As EventArgs) Handles cmdExportText.Click

        Try
            NotifyExport(LibYW7.eFinalExportType.Text, LoadedPresetKey)
        Catch ex As Exception
            LibLorbetoWin.modShowError.LogAndShow(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub


    Private Sub cmdExportRTF_Click(sender As Object, e As EventArgs) Handles cmdExportRTF.Click
        Try
            NotifyExport(LibYW7.eFinalExportType.Rtf, LoadedPresetKey)
        Catch ex As Exception
            LibLorbetoWin.modShowError.LogAndShow(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub cmdExportDocX_Click(sender As Object, e As EventArgs) Handles cmdExportDocX.Click
        Try
            NotifyExport(LibYW7.eFinalExportType.Doc, LoadedPresetKey)
        Catch ex As Exception
            LibLorbetoWin.modShowError.LogAndShow(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub cmdExportMarkup_Click(sender As Object, e As EventArgs) Handles cmdExportMarkup.Click
        Try
            NotifyExport(LibYW7.eFinalExportType.Markup, LoadedPresetKey)
        Catch ex As Exception
            LibLorbetoWin.modShowError.LogAndShow(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

#End Region

    Private Sub cmbLatex_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbLatex.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' For each of the four tags, creates a preset named "&lt;Tag&gt; Epub" if the list lacks it,
    ''' copying the other settings from the current controls with tags turned on. Each name contains
    ''' its own tag, for example "Rakuten Epub" with tag "Rakuten", so the brand checks accept it.
    ''' Presets that already exist are left unchanged.
    ''' </summary>
    Private Sub cmdAutoAddPresets_Click(sender As Object, e As EventArgs) Handles cmdAutoAddPresets.Click

        Dim Tags As String() = {"Kindle", "Rakuten", "Wide", "Google"}

        For Each Tag As String In Tags
            Dim myPresetName As String = Tag & " Epub"
            If cmbPreset.FindStringExact(myPresetName) < 0 Then
                Dim cPreset As New LibYW7.clsPreset
                cPreset.Name = myPresetName
                cPreset.ActiveTag = Tag
                cPreset.LatexRecipeKey = cmbLatex.Text
                cPreset.EbookRecipeKey = cmbEpub.Text
                cPreset.UseChapterSet = chkChapters.Checked
                If cPreset.UseChapterSet Then cPreset.ChapterSetKey = cmbChapterSet.Text
                cPreset.UseTags = True
                cPreset.UseCustomCSS = chkCSS.Checked
                If cPreset.UseCustomCSS Then cPreset.CSSFile = cmbCSS.Text
                cProject.cPresets.Add(cPreset, cPreset.Name)
            End If
        Next
        FillPresetList()

    End Sub

    Private Sub cmdEpubSettings_Click(sender As Object, e As EventArgs) Handles cmdEpubSettings.Click

        ' Opens the project settings dialog with a particular tab already selected.
        Dim fProjectSettings As New frmProjectSettings(cProject)
        fProjectSettings.TabControl1.SelectTab(fProjectSettings.TabPage6)
        fProjectSettings.ShowDialog()

    End Sub

    Private Sub cmdRefreshLatex_Click(sender As Object, e As EventArgs)

        FillLatexLists()

    End Sub

    ''' <summary>
    ''' Each optional section's panel is shown only while its checkbox is ticked, matching what
    ''' DisplayPreset sets on load.
    ''' </summary>
    Private Sub chkCSS_CheckedChanged(sender As Object, e As EventArgs) Handles chkCSS.CheckedChanged

        PanelCSS.Visible = chkCSS.Checked
    End Sub

    Private Sub chkTags_CheckedChanged(sender As Object, e As EventArgs) Handles chkTags.CheckedChanged

        PanelExportTags.Visible = chkTags.Checked
    End Sub

    Private Sub chkChapters_CheckedChanged(sender As Object, e As EventArgs) Handles chkChapters.CheckedChanged

        panelChapters.Visible = chkChapters.Checked
    End Sub

    Private Sub cmdEditCSS_Click(sender As Object, e As EventArgs) Handles cmdEditCSS.Click

    End Sub

    ''' <summary>
    ''' The timer acts once per start: it stops itself and then clears the status text.
    ''' </summary>
    Private Sub TimerClearStatus_Tick(sender As Object, e As EventArgs) Handles TimerClearStatus.Tick

        TimerClearStatus.Stop()
        lblStatus.Text = ""

    End Sub

    ''' <summary>
    ''' Every change to the status text restarts the timer, so a message stays visible for one full
    ''' interval after the latest change.
    ''' </summary>
    Private Sub lblStatus_TextChanged(sender As Object, e As EventArgs) Handles lblStatus.TextChanged

        TimerClearStatus.Start()

    End Sub

End Class
