' Exports a project with one saved preset to a chosen format, and for epub can then validate the
' result with epubcheck. DoExport finds the preset, builds a recipe, maps the final export type to
' an internal generate type, gathers data into a new exporter, then hands off to RunExport.
' RunExport builds the output name and either writes the file through DoOutput or writes the epub
' and calls EpubCheck. EpubCheck runs java on epubcheck.jar and passes each output line to
' cFile_RedirectedOutput, which shows it in the shared viewer form, logs it and records ERROR or
' FATAL lines. The viewer form, HasErrors and the error collections are instance state that
' outlive a single call.
Option Compare Text

Imports System.IO
Imports LibLorbetoWin.modShowError
Imports LibLorbetoWin.Globals.modGlobals
Imports LibLorbeto.SJFile

Public Class clsRunExport

    ''' <summary>
    ''' Viewer form shared by epubcheck output, exporter error lists and the status and error
    ''' helpers; it is recreated wherever it is found disposed or Show throws.
    ''' </summary>
    Private fResult As New LibLorbetoWin.frmListViewer
    ''' <summary>
    ''' IDs cut from OEBPS/ID paths in epubcheck error lines; this class only adds to it.
    ''' </summary>
    Private colErrorIDs As New LibLorbeto.clsCollection(Of String)
    ''' <summary>
    ''' Every ERROR or FATAL line seen from epubcheck; nothing here clears it, so lines pile up
    ''' across exports on one instance.
    ''' </summary>
    Public colErrors As New LibLorbeto.clsCollection(Of String)

    Private DisplayAfter As Boolean = False
    Public Event ErrorCond(ErrorString As String)
    Public Event Status(strStatus As String, IsError As Boolean)

    ''' <summary>
    ''' Once the user answers Yes in EpubExportErrors, the prompt is skipped; nothing in this class
    ''' sets it back to False.
    ''' </summary>
    Private TemporarilyHideCompileMsgs As Boolean = False
    Private mvarHasErrors As Boolean = False
    ''' <summary>
    ''' Project set by DoExport; RunExport, InitialDataGather and EpubCheck read it, so DoExport
    ''' must run first.
    ''' </summary>
    Private P As LibYW7.clsProject
    Public ReadOnly Property HasErrors As Boolean
        Get
            Return mvarHasErrors
        End Get
    End Property

    ''' <summary>
    ''' Returns True once RunExport finishes; exceptions from the preset lookup or data gather reach
    ''' the caller, but RunExport catches and logs its own.
    ''' </summary>
    Public Function DoExport(cProject As LibYW7.clsProject, FinalOutputType As LibYW7.eFinalExportType, PresetKey As String, DisplayEbook As Boolean) As Boolean
        Try
            DisplayAfter = DisplayEbook
            P = cProject

            ' A missing preset stops the export before the last used preset is changed or any
            ' exporter is built.
            If Not P.cPresets.Contains(PresetKey) Then Throw New ApplicationException($"Preset {PresetKey} could not be found. Did you save it?")

            Dim cPreset = P.cPresets.ByKey(PresetKey)

            P.SetLastUsedPreset(cPreset.Key)
            Dim cRecipe = New yWriter7.Exporter.clsRecipe(P, cPreset)

            Dim InternalGenerateType As LibYW7.eGenerateType
            ' Epub shares the Html generate type; a value not listed here leaves
            ' InternalGenerateType at its enum default.
            Select Case FinalOutputType
                Case LibYW7.eFinalExportType.Odt
                    InternalGenerateType = LibYW7.eGenerateType.Odt
                Case LibYW7.eFinalExportType.Html, LibYW7.eFinalExportType.Epub
                    InternalGenerateType = LibYW7.eGenerateType.Html
                Case LibYW7.eFinalExportType.Latex
                    InternalGenerateType = LibYW7.eGenerateType.Latex
                Case LibYW7.eFinalExportType.Markup
                    InternalGenerateType = LibYW7.eGenerateType.Markup
                Case LibYW7.eFinalExportType.Txt
                    InternalGenerateType = LibYW7.eGenerateType.Txt
                Case LibYW7.eFinalExportType.Rtf
                    InternalGenerateType = LibYW7.eGenerateType.Rtf
            End Select

            LibYW7.modSubs.ReloadGlobalVars()
            Dim cExport As yWriter7.Exporter.clsExporter = InitialDataGather(PresetKey, cRecipe, InternalGenerateType)

            ' Added - Sometimes we need the status for critical errors.
            AddHandler cExport.ErrorCond, AddressOf Exporter_ErrorCond
            ' Exporter_Status has an empty body, so exporter progress is dropped; only ErrorCond
            ' reaches the viewer.
            AddHandler cExport.Status, AddressOf Exporter_Status
            cDelay.DoEvents()

            RunExport(cExport, cRecipe, FinalOutputType)
            cDelay.DoEvents()
            Return True
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Adds the message to the viewer, then asks with a Yes/No box unless the user chose earlier to
    ''' hide these messages.
    ''' </summary>
    Private Sub EpubExportErrors(ErrorString As String)
        fResult.DataToForm(ErrorString)
        If TemporarilyHideCompileMsgs = False Then
            If MsgBox(ErrorString & vbCrLf & "Hide this message for the rest of this compile?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then _
                TemporarilyHideCompileMsgs = True
        End If
    End Sub

    ''' <summary>
    ''' Shows the line in the viewer and the console; only lines flagged as errors go to the log.
    ''' </summary>
    Private Sub EpubExportStatus(strStatus As String, IsError As Boolean)
        fResult.DataToForm(strStatus)
        Console.WriteLine(strStatus)
        If IsError = True Then
            cLog.Add(strStatus)
        End If
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Gathers the recipe's data from the project file for the given generate type and returns the
    ''' ready exporter.
    ''' </summary>
    Private Function InitialDataGather(PresetKey As String, cRecipe As yWriter7.Exporter.clsRecipe, Type As LibYW7.eGenerateType) As yWriter7.Exporter.clsExporter
        Dim cExporter = New yWriter7.Exporter.clsExporter
        cExporter.InitialGatherData(cRecipe, P.FileWithPath, Type)
        Return cExporter
    End Function
    ''' <summary>
    ''' For a project file named My Novel the base name is "My Novel [new]" in the export folder, so
    ''' Html gives "My Novel [new].html"; the epub branch builds its own name instead.
    ''' </summary>
    Private Sub RunExport(Exporter As yWriter7.Exporter.clsExporter, Recipe As yWriter7.Exporter.clsRecipe, What As LibYW7.eFinalExportType)
        yWriter7.Exporter.modGlobals.sbGlobalDebug.Clear()
        Try
            Dim fn As String = cFile.FileOnly(cFile.FileWithoutExt(P.FileWithPath)).Trim
            Dim sBaseTitle As String = Path.Combine(P.ExportFolder, $"{fn} [new]")
            Select Case What
                Case LibYW7.eFinalExportType.Latex

                    ' defaults to A4 printing, regardless of the setting in the project
                    If Recipe.LatexHeaderContent.Length = 0 Then
                        Recipe.LatexHeaderContent = My.Resources.Latex_A4_Proofing
                        sBaseTitle &= " A4 Proof"
                    Else
                        sBaseTitle &= " " & Recipe.LatexRecipe.Key
                    End If

                    Dim RealName As String = $"{sBaseTitle}.tex"
                    DoOutput(Exporter, RealName, LibYW7.eGenerateType.Latex)
                    ' Opens the .tex file itself, after DoOutput has already opened its folder.
                    cFile.RunFile(RealName)

                Case LibYW7.eFinalExportType.Epub
                    If Recipe.EpubRecipe IsNot Nothing Then

                        ' Epub names come from the epub recipe key with illegal characters
                        ' removed, falling back to the project name when nothing is left.
                        fn = cFile.RemoveIllegalChars(Recipe.EpubRecipe.Key)
                        If fn.Length = 0 Then
                            fn = cFile.FileOnly(cFile.FileWithoutExt(P.FileWithPath)).Trim
                        End If

                        Dim RemoveTag As String = Recipe.Preset.ActiveTag

                        ' The active tag is removed from the name and put back after " -", so key
                        ' "Draft Beta" with tag "Beta" gives "Draft -Beta- [new] yyyy-MM-dd.epub".
                        If fn.ToLower.Trim.Contains(RemoveTag.ToLower) Then fn = Replace(fn, RemoveTag, "").Trim
                        Dim tmp As String = $"- [new] {Format(Now.Date, "yyyy-MM-dd")}"
                        tmp = $"{RemoveTag}{tmp}"

                        Dim FileName As String = $"{fn} -{tmp.Trim}.epub"
                        FileName = cText.RemoveDblSpaces(FileName)

                        Dim cssContents As String = My.Resources.CSSEbook
                        ' The export path must be set before ExportEpub, and the same path is
                        ' rebuilt for the check and for opening the book.
                        Exporter.ExportFileWithPath = Path.Combine(P.MakeEbookExportPath, FileName)
                        Exporter.ExportEpub(Recipe, cssContents)
                        ' HasErrors is reset before the check, so with the check turned off it
                        ' does not keep its value from an earlier run on this instance.
                        mvarHasErrors = False
                        ' If the check is on but epubcheck.jar is missing, EpubCheck throws; the
                        ' Catch below logs it and the post-build program and display steps are
                        ' skipped.
                        EpubCheck(Path.Combine(P.MakeEbookExportPath, FileName))

                        If HasErrors Then
                            RaiseEvent ErrorCond("Failed EpubCheck")
                        Else
                            ' The post-build program runs only when the check found no errors,
                            ' hidden, with its own folder as working directory and the configured
                            ' parameters.
                            Dim tmpFile As String = cSettings.sGet("RunAfterGeneratingEpub", "")
                            If tmpFile.Length > 0 And cFile.FileExists(tmpFile) = True Then
                                cFile.RunFileHidden(tmpFile, cFile.PathOnly(tmpFile), cSettings.sGet("RunAfterGeneratingEpubParams", ""))
                            End If

                            If DisplayAfter = True Then
                                cFile.RunFile(P.MakeEbookExportPath)
                                cFile.RunFile(Path.Combine(P.MakeEbookExportPath, FileName))
                            End If
                        End If
                    Else
                        MsgBox("Epub recipe was not set.")
                    End If

                Case LibYW7.eFinalExportType.Html
                    Dim RealName As String = $"{sBaseTitle}.html"
                    DoOutput(Exporter, RealName, LibYW7.eGenerateType.Html)

                Case LibYW7.eFinalExportType.Odt
                    Dim RealName As String = $"{sBaseTitle}.docx"
                    DoOutput(Exporter, RealName, LibYW7.eGenerateType.Odt)

                Case LibYW7.eFinalExportType.Rtf
                    Dim RealName As String = $"{sBaseTitle}.rtf"
                    DoOutput(Exporter, RealName, LibYW7.eGenerateType.Rtf)

                Case LibYW7.eFinalExportType.Txt
                    Dim RealName As String = $"{sBaseTitle}.txt"
                    DoOutput(Exporter, RealName, LibYW7.eGenerateType.Txt)

                Case LibYW7.eFinalExportType.Markup
                    Dim RealName As String = $"{sBaseTitle}.markup.txt"
                    DoOutput(Exporter, RealName, LibYW7.eGenerateType.Markup)

                Case Else
                    MsgBox($"Unknown exporter Type: {What.ToString}")
            End Select

        Catch ex As Exception
            ' Errors are logged and shown, not rethrown, so DoExport still returns True after a
            ' failed export.
            LogAndShow(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    ''' <summary>
    ''' Deletes any older file of the same name, exports to it, then opens the containing folder.
    ''' </summary>
    Private Sub DoOutput(exporter As yWriter7.Exporter.clsExporter, outputFile As String, GenType As LibYW7.eGenerateType)
        cFile.EraseFile(outputFile)
        exporter.ExportFileWithPath = outputFile
        exporter.Export()
        cFile.RunFile(cFile.PathOnly(outputFile))
    End Sub

    ''' <summary>
    ''' Runs only when DoEpubCheck is set and EpubCheckPath is not empty; an empty path turns the
    ''' check off without notice, while a missing jar throws.
    ''' </summary>
    Private Sub EpubCheck(EpubFilename As String)
        Dim DoEpubCheck As Boolean = cSettings.sGet("DoEpubCheck", False)
        Dim EpubPath As String = cSettings.sGet("EpubCheckPath", "")
        Dim EpubTarget As String = ""
        If DoEpubCheck = True Then
            If EpubPath.Length = 0 Then
                DoEpubCheck = False
            Else
                EpubTarget = Path.Combine(EpubPath, "epubcheck.jar")
                If cFile.FileExists(EpubTarget) = False Then
                    cLog.Add("You're requesting an epub check after compile, but epubcheck.jar cannot be found.")
                    Throw New FileNotFoundException("epubcheck.jar cannot be found.", EpubTarget)
                End If
            End If
        End If
        If DoEpubCheck = True Then
            ' Show can throw on a form that was closed earlier, so a fresh viewer replaces it.
            Try
                fResult.Show()
            Catch
                fResult = New LibLorbetoWin.frmListViewer
                fResult.Show()
            End Try
            fResult.Text = "Ebook Export: " & EpubFilename
            fResult.DataToForm("")
            fResult.DataToForm($"Checking {P.Title}...")
            fResult.DataToForm($"Output file: {cFile.FileOnly(EpubFilename)}...")
            Application.DoEvents()

            ' The handler is attached only while java runs; the call waits for the process, so
            ' removing it afterwards stops later output of other runs from landing here.
            AddHandler cFile.RedirectedOutput, AddressOf cFile_RedirectedOutput
            mvarHasErrors = False
            ' HasErrors is cleared again right before the run, so only this check's lines can set
            ' it.
            cFile.RunWithWaitAndRedirectOutput("java.exe", $"-Xss1024k -jar {cText.AddDoubleQuotes(EpubTarget)} {cText.AddDoubleQuotes(EpubFilename)}")
            RemoveHandler cFile.RedirectedOutput, AddressOf cFile_RedirectedOutput
        End If
    End Sub

    ''' <summary>
    ''' May be called off the UI thread, so viewer updates go through BeginInvoke when
    ''' InvokeRequired.
    ''' </summary>
    Private Sub cFile_RedirectedOutput(strLine As String, IsError As Boolean)
        If fResult IsNot Nothing Then
            If fResult.IsDisposed = False Then
                If fResult.InvokeRequired Then
                    fResult.BeginInvoke(Sub() Me.fResult.DataToForm(strLine))
                Else
                    fResult.DataToForm(strLine)
                End If
            End If
        End If

        ' Error status comes from the line prefix; the stderr flag only changes the Status event
        ' value and the log prefix.
        Dim IsErr As Boolean = strLine.StartsWith("ERROR") OrElse strLine.StartsWith("FATAL")
        RaiseEvent Status(strLine, IsError)

        cLog.Add(If(IsError, $"[StdErr] {strLine}", strLine))

        ' Check for key errors.
        If IsErr = True Then
            mvarHasErrors = True
            colErrors.Add(strLine)
            Try
                Dim bookId As String = String.Empty
                Dim idMarker As String = "OEBPS/ID"
                ' For "ERROR: x/OEBPS/ID12.xhtml" the ID starts after the marker and ends at the
                ' next dot, giving "12"; with no dot after the marker no event is raised, though
                ' the line is already in colErrors.
                Dim startIndex = strLine.IndexOf(idMarker)
                If startIndex >= 0 Then
                    Dim numStart = startIndex + idMarker.Length
                    Dim numEnd = strLine.IndexOf(".", numStart)
                    If numEnd > numStart Then
                        bookId = strLine.Substring(numStart, numEnd - numStart)
                    End If
                    If Not String.IsNullOrEmpty(bookId) Then
                        RaiseEvent ErrorCond($"Epub error in OEBPS ID {bookId}")
                        cLog.Add($"Epub error in OEBPS ID {bookId}")
                        colErrorIDs.Add(bookId)
                    End If
                Else
                    RaiseEvent ErrorCond($"Epub error {strLine}")
                    cLog.Add($"Epub error {strLine}")
                End If
            Catch ex As Exception
                mvarHasErrors = True
                cLog.Add($"Parsing error in redirect handler: {ex.Message}")
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Selects the first item; an empty combo box is left as it is.
    ''' </summary>
    Private Sub SetToFirst(CMB As ComboBox)
        If CMB.Items.Count > 0 Then
            CMB.SelectedIndex = 0
        Else

        End If
    End Sub

    Private Sub Exporter_Status(Percentage As Integer, Message As String)
        ' HANDLED ALREADY, NOT NEEDED
    End Sub

    ''' <summary>
    ''' Shows every message in the exporter's list, first making a new viewer if the current one is
    ''' missing or disposed, or if Show throws.
    ''' </summary>
    Private Sub Exporter_ErrorCond(ErrorList As System.Collections.Generic.List(Of String))
        Try
            If fResult Is Nothing Then
                fResult = New LibLorbetoWin.frmListViewer
            ElseIf fResult.IsDisposed Then
                fResult = New LibLorbetoWin.frmListViewer
            End If
            fResult.Show()
        Catch ex As Exception
            fResult = New LibLorbetoWin.frmListViewer
            fResult.Show()
        End Try
        For Each strError As String In ErrorList
            fResult.DataToForm(strError)
        Next
    End Sub

End Class
