' Shared helpers for the forms. They set up a form's language, icon, theme and window position,
' and load editor options into shared module variables. They edit a scene's characters, items and
' locations from list selections or drag and drop. They also fill exporter and recipe combo boxes
' from the project's files and collections, pick, copy and preview images in the project's images
' folder, and ask yes/no export questions. Scene edits end by raising the scene's change
' notification (NotifyChanged or TriggerChangedEvent), so listeners only hear about them once all
' removals or additions are done.
Imports System.IO
Imports LibLorbeto
Imports LibLorbeto.cColours
Imports LibLorbeto.SJFile
Imports LibLorbetoControls.CustomControls
Imports LibLorbetoWin
Imports LibLorbetoWin.Globals
Imports LibYW7
Imports yWriter7.modVariables
Imports System.Windows.Forms
Imports LibYW7.modGetNames

Namespace YWSubs
Module modSubs

    Public Sub StandardSetup(F As Form)

        ' Translation is skipped for English, so the form keeps its built-in text; the icon and
        ' theme are applied in every case.
        If cLang.CurrentLanguage <> "English" Then
            cLang.TranslateForm(F)
        End If
        F.Icon = My.Resources.yWriter7ico
        cTheme.SetTheme(F)

    End Sub

    Public Sub StandardSetup(F As Form,
                             FormName As String)

        If cLang.CurrentLanguage <> "English" Then
            cLang.TranslateForm(F)
        End If
        ' Unlike the one-argument overload, this restores the window settings saved under FormName
        ' before the icon and theme are set.
        cSettingsW.ReadWindowSettings(FormName, F, True)
        F.Icon = My.Resources.yWriter7ico
        cTheme.SetTheme(F)

    End Sub

    Private mvarKeyClickLoaded As Boolean = False

    Public Sub ReadCurrentEditorSettings()

        ' Each setting falls back to its default when missing: spelling and name highlighting are
        ' off, indent is 12 and paragraph spacing is 40.
        CheckSpellOnSave = cSettings.sGet("AutoSpell", False)
        RealtimeSpelling = cSettings.sGet("RealtimeSpelling", False)

        'Marking up
        MarkKnownCharacters = cSettings.sGet("HighlightChar", False)
        MarkKnownLocations = cSettings.sGet("HighlightLocations", False)
        MarkKnownItems = cSettings.sGet("HighlightItems", False)

        CurrentIndent = CInt(cSettings.sGet("EditorIndent", 12))
        CurrentParaSpacing = CInt(cSettings.sGet("EditorParaSpacing", 40))

    End Sub

    Public Sub RemoveSelectionsFromScene(cProject As clsProject,
                                         ScID As Integer,
                                         Record As eRecord,
                                         L As SJList)

        ' A scene ID of zero or less means no scene, so nothing is removed and no change is
        ' announced.
        If ScID <= 0 Then Exit Sub

        ' An empty selection gives a zero-length array (upper bound -1), so the removal loop does
        ' nothing, but the scene is still marked changed.
        Dim IDs(L.SelectedItems.Count() - 1) As Integer
        Dim i As Integer = 0
        Dim cScene As clsScene = cProject.SceneByID(ScID)
        Dim ThisSelection As clsRow

        For Each ThisSelection In L.SelectedItems
            ' Each selected row's Tag holds the ID of the record to remove.
            IDs(i) = CInt(ThisSelection.Tag)
            i += 1
        Next

        Dim StartI As Integer
        ' When every character of the scene is selected, the loop starts at 1 and keeps the first
        ' selected ID, so removing them all still leaves one. For example, with 3 characters all
        ' selected, IDs(0) stays and IDs(1) and IDs(2) are removed.
        If Record = eRecord.Chars And (L.SelectedItems.Count() = cScene.CharCount()) Then
            StartI = 1
        Else
            StartI = 0
        End If

        Dim ThisID As Integer
        Dim WasPOV As Boolean

        For i = StartI To IDs.Length - 1
            ThisID = IDs(i)
            Select Case Record
                Case eRecord.Chars
                    If ThisID = cScene.ViewPointID() Then
                        WasPOV = True
                    End If
                    cScene.RemoveCharByID(ThisID)
                Case eRecord.Item
                    cScene.RemoveItemByID(ThisID)
                Case eRecord.Loc
                    cScene.RemoveLocationByID(ThisID)
            End Select
        Next

        If WasPOV Then
            'set viewpoint to first character
            Try
                ' The viewpoint moves to the character at index 1 of the remaining IDs; any
                ' exception here is ignored, so the removal is still announced below.
                cScene.SetViewpointByID(cScene.CharIDs(1))
            Catch ex As Exception

            End Try
        End If

        cProject.NotifyChanged(eRecord.Scene, ScID)

    End Sub

    Public Sub FillEbookExporterCombo(cProject As clsProject,
                                      cmbExporters As ComboBox)

        cmbExporters.Items.Clear()

        Dim cSettings As New clsSettings() 'local copy to avoid overwriting current settings

        clsEpub.MoveEBKFiles(cProject)

        ' Only files that load as settings are listed, each by its bare name without folder or
        ' .ybebk extension; files that fail to load are logged and left out.
        For Each thisFile As String In cFile.FilesInFolder(cProject.EBKFolder, False, "*.ybebk")
            If cSettings.LoadSettings(Path.Combine(cProject.EBKFolder, thisFile)) Then
                cmbExporters.Items.Add(cFile.FileWithoutExt(cFile.FileOnly(thisFile)))
            Else
                cLog.Add("Error loading exporter settings from " & thisFile)
            End If
        Next

        Try
            ' FindStringExact gives -1 when the last used recipe is not listed, which leaves the
            ' freshly cleared box with no selection.
            cmbExporters.SelectedIndex = cmbExporters.FindStringExact(cProject.MRUEbookRecipe)
        Catch ex As Exception

        End Try

    End Sub

    Public Sub SetExporterIndex(ExporterName As String,
                                cmbExporters As ComboBox)

        ' A name not in the list (-1) keeps the current selection instead of clearing it.
        Dim i As Integer = cmbExporters.FindStringExact(ExporterName)
        If i >= 0 Then
            cmbExporters.SelectedIndex = i
        End If

    End Sub

    Public Sub FillLatexExporterCombo(cProject As clsProject,
                                      cmbExporters As ComboBox)

        cmbExporters.Items.Clear()

        Dim cSettings As New clsSettings() 'local copy to avoid overwriting current settings

        ' Same as the ebook version, but for .ybtex files in the same folder, without the
        ' MoveEBKFiles step, and selecting the last used LaTeX recipe.
        For Each thisFile As String In cFile.FilesInFolder(cProject.EBKFolder, False, "*.ybtex")
            If cSettings.LoadSettings(Path.Combine(cProject.EBKFolder, thisFile)) Then
                cmbExporters.Items.Add(cFile.FileWithoutExt(cFile.FileOnly(thisFile)))
            Else
                cLog.Add("Error loading exporter settings from " & thisFile)
            End If
        Next

        Try
            cmbExporters.SelectedIndex = cmbExporters.FindStringExact(cProject.MRULatexRecipe)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Lists the project's ebook recipes by name and selects the most recently used one.
    ''' </summary>
    Public Sub FillEbookRecipeCombo(cProject As clsProject,
                                    cmbRecipes As ComboBox)

        cmbRecipes.Items.Clear()
        For Each Recipe As clsEbookRecipe_Obsolete In cProject.cEbookRecipes
            ' Items are the recipe keys, which SetRecipeIndex then matches exactly against the
            ' last used name.
            cmbRecipes.Items.Add(Recipe.Key)
        Next
        SetRecipeIndex(cProject.MRUEbookRecipe, cmbRecipes)

    End Sub

    ''' <summary>
    ''' Lists the project's LaTeX recipes by name and selects the most recently used one.
    ''' </summary>
    Public Sub FillLatexRecipeCombo(cProject As clsProject,
                                    cmbRecipes As ComboBox)

        cmbRecipes.Items.Clear()
        For Each Recipe As clsLatexRecipe In cProject.cLatexRecipes
            cmbRecipes.Items.Add(Recipe.Key)
        Next
        SetRecipeIndex(cProject.MRULatexRecipe, cmbRecipes)

    End Sub

    ''' <summary>
    ''' Selects the recipe of that name; an unknown name keeps the current selection.
    ''' </summary>
    Public Sub SetRecipeIndex(RecipeName As String,
                              cmbRecipes As ComboBox)

        Dim i As Integer = cmbRecipes.FindStringExact(RecipeName)
        If i >= 0 Then
            cmbRecipes.SelectedIndex = i
        End If

    End Sub

    Public Function GetNewProjectFile(Optional DefaultFolder As String = "") As String

        Dim sFile As String

        Try
            sFile = cFileSel.GetOutputFilename("Specify your new yWriter project file",
                                               DefaultFolder, "MyProject.yw7", "*.yw7", True)
            ' An empty answer, as from a cancelled dialog, is turned into an exception, so callers
            ' must catch it to tell a cancel from a chosen file.
            If sFile = "" Then
                Throw New Exception("No project file specified.")
            End If
            Return sFile
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Public Sub DisplayImage(cProject As clsProject,
                            Filename As String,
                            Picture1 As PictureBox,
                            Image2 As PictureBox,
                            TabPage5 As TabPage)

        Try
            ' The previous preview is removed and disposed first, so an empty or missing file name
            ' leaves the box blank instead of showing the old image.
            Dim OldImage As Image = Image2.Image
            Image2.Image = Nothing
            If OldImage IsNot Nothing Then OldImage.Dispose()
            If cFile.FileOnly(Filename) = "" Then Exit Sub

            ' Only the file name part is kept and looked up in the project's images folder,
            ' whatever folder Filename named.
            Filename = Path.Combine(cProject.ImagesFolder, cFile.FileOnly(Filename))
            If Not cFile.FileExists(Filename) Then Exit Sub

            Picture1.Image = Image.FromFile(Filename)
            ' The height-to-width ratio comes from Picture1's own size. Image2 is fitted to the
            ' tab's width and then, if too tall, to its height. For example, with a tab 410 by 300
            ' and a ratio of 0.75, width 400 gives height 300, which is over the 284 limit, so
            ' height becomes 284 and width 284 / 0.75 = 378.67, rounded to 379.
            Dim aspect As Single = CSng((Picture1.Height / Picture1.Width))
            Image2.Top = 8
            Image2.Left = 5
            Image2.Width = TabPage5.Width - 10
            Image2.Height = CInt((Image2.Width * aspect))

            If Image2.Height > TabPage5.Height - 16 Then
                Image2.Height = TabPage5.Height - 16
                Image2.Width = CInt((Image2.Height / aspect))
            End If

            ' The image is handed to Image2 and cleared from Picture1 so only one control holds
            ' it; the next call disposes it, which also releases the file that Image.FromFile
            ' keeps open.
            Image2.Image = Picture1.Image
            Picture1.Image = Nothing
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    Public Function SelectAndCopyImage(cProject As clsProject) As String

        SelectAndCopyImage = ""
        Dim sThisFile As String
        Dim cFileSel As New clsFileSel

        Try

            ' The dialog starts in the folder the last image came from, or in My Documents when
            ' that setting is missing or the folder no longer exists.
            Dim sSourceImages As String = cSettings.sGet("SourceImageFolder", MyComputer.FileSystem.SpecialDirectories.MyDocuments)
            If Not cFile.FolderExists(sSourceImages) Then
                sSourceImages = MyComputer.FileSystem.SpecialDirectories.MyDocuments
            End If

            sThisFile = cFileSel.GetFile(sSourceImages, "*.jpg;*.gif;*.bmp;*.png")

            If sThisFile <> "" Then
                ' The copy keeps the source file name inside the images folder. The bare name is
                ' returned, and an empty string means nothing was chosen.
                Dim sDestinationFile As String = Path.Combine(cProject.ImagesFolder, cFile.FileOnly(sThisFile))
                cFile.CopyFile(sThisFile, sDestinationFile)
                SelectAndCopyImage = cFile.FileOnly(sDestinationFile)
                cSettings.sSet("SourceImageFolder", cFile.PathOnly(sThisFile))

            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Public Function WhichSJListClicked(sender As Object) As SJList

        WhichSJListClicked = Nothing

        Try
            If TypeOf sender Is ToolStripMenuItem Then
                ' A menu item's Owner is its ContextMenuStrip, whose SourceControl is the list
                ' that was right-clicked. A failed cast is logged and returns Nothing, as does any
                ' other sender type.
                Return CType(CType(CType(sender, System.Windows.Forms.ToolStripMenuItem).Owner,
                    System.Windows.Forms.ContextMenuStrip).SourceControl, SJList)

            ElseIf TypeOf sender Is ContextMenuStrip Then
                Return CType(CType(sender, System.Windows.Forms.ContextMenuStrip).SourceControl, SJList)

            End If

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Function


    Public Function AskIfSceneTextOnly() As Boolean

        If cLang.TransMsgBox("Do you want to include scene summaries and other details?@1@(This is ideal for editing)",
                  MsgBoxStyle.YesNo, "", vbCrLf) = MsgBoxResult.Yes Then

            ' The question asks whether to include extras, so the answer is inverted: Yes means
            ' not scene text only.
            Return False

        Else

            Return True

        End If

    End Function

    Public Function AskIfSceneTitles() As Boolean

        If cLang.TransMsgBox("Do you want to include scene titles?",
                             MsgBoxStyle.YesNo, "", vbCrLf) = MsgBoxResult.Yes Then

            Return True

        Else

            Return False

        End If

    End Function

    Public Sub HandleRecordsDrop(DragHandler As clsDragDrop,
                                 sender As Object, e As System.Windows.Forms.DragEventArgs,
                                 Effect As System.Windows.Forms.DragDropEffects,
                                 AllowDragWithinSelf As Boolean,
                                 SelectedSceneIDs As clsCollection(Of Integer),
                                 cProject As clsProject,
                                 DraggingWhat As eRecord)

        Dim DraggingRows() As clsRow = DragHandler.ReadDraggingRows()
        Dim DraggingSource As SJList = DragHandler.LocalSourceList

        ' sender is cast before the Try, so a drop target that is not an SJList raises to the
        ' caller instead of being logged.
        Dim DropList As SJList = CType(sender, SJList)

        Try
            'If dragging to the originating list is not allowed, exit
            If Not AllowDragWithinSelf Then
                'If dragging to the containing list, exit
                If DropList.Equals(DraggingSource) Then
                    Exit Sub
                End If
            End If

            'Have a single list object handy for later
            Dim SelectedRows As clsCollection(Of clsRow)

            Dim currRow As New clsRow

            'Now assume dragging to (and possibly within) the characters box.
            'Start by deselecting everything ready to select
            'the dragged items.

            DropList.DeselectAll(False)

            Dim ID As Integer
            Dim cScene As clsScene
            Dim i As Integer

            For Each ID In SelectedSceneIDs
                cScene = cProject.SceneByID(ID)
                ' For each selected scene, dragged rows are applied from last to first and rows
                ' with empty text are skipped. The Add kinds add the row's Key as an ID, and the
                ' plain kinds remove it.
                For i = (DraggingRows.Length - 1) To 0 Step -1
                    If DraggingRows(i).Text.Length > 0 Then
                        Select Case DraggingWhat
                            Case eRecord.AddChar
                                cScene.AddCharByID(CInt(DraggingRows(i).Key))
                            Case eRecord.AddItem
                                cScene.AddItemByID(CInt(DraggingRows(i).Key))
                            Case eRecord.AddLoc
                                cScene.AddLocationByID(CInt(DraggingRows(i).Key))
                            Case eRecord.Loc
                                cScene.RemoveLocationByID(CInt(DraggingRows(i).Key))
                            Case eRecord.Chars
                                cScene.RemoveCharByID(CInt(DraggingRows(i).Key))
                            Case eRecord.Item
                                cScene.RemoveItemByID(CInt(DraggingRows(i).Key))
                            Case Else
                                ' An unknown kind is logged once per row and per scene, and the
                                ' loops carry on.
                                cLog.Add(Reflection.MethodBase.GetCurrentMethod.Name & " : Unrecognised drag operation")
                        End Select
                    End If

                Next

            Next

            ' Change events fire only after every scene has been edited, one per selected scene.
            DraggingSource.DeselectAll(True)
            For Each ID In SelectedSceneIDs
                cScene = cProject.SceneByID(ID)
                cScene.TriggerChangedEvent()
            Next

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try


    End Sub
End Module
End Namespace
