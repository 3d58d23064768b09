' Handles menu and context-menu commands on the main form: moving chapters and scenes between
' projects through the clipboard, filling scene titles from each scene's opening text, building
' chapters and scenes from a scene's lines or an imported outline tree, marking front and back
' matter, and a few settings dialogs. The copy handler writes a payload whose first element is a
' FILENAME tag holding the source project path, and both paste handlers require that marker and
' reject a payload from the same project. Most handlers change cProject or set a refresh flag
' (ChapterListNeedsRefill, ProgressiveNeedsRefreshing, ProgressiveNeedsRecount), then call
' ProcessQueueIfIdle so the form redraws. Failures are mostly logged through cLog rather than
' shown.
Imports LibLorbeto
Imports LibLorbetoWin
Imports LibLorbetoWin.Globals
Imports LibYW7
Imports LibLorbeto.SJMail
Imports yWriter7.MainFormSubs

Partial Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the clipboard payload as the FILENAME tag with the current project path, a line
    ''' break, then PackageChapters output for the selected chapter IDs.
    ''' </summary>
    Private Sub tsmCopyChapters_Click(sender As System.Object, e As System.EventArgs) Handles tsmCopyChapters.Click

        Dim clsIDs As clsCollection(Of Integer)
        clsIDs = GetSelectedChapterIDs(Me)
        ' The clipboard is cleared before the selection count is checked, so with no chapters
        ' selected it ends up empty and the paste handlers stop at their ContainsText check.
        Clipboard.Clear()
        If clsIDs.Count > 0 Then
            Try
                Dim Content As String
                Content = "<FILENAME>" & cProject.FileWithPath & "</FILENAME>" & vbCrLf & PackageChapters(cProject, clsIDs)
                Clipboard.Clear()
                Clipboard.SetText(Content)
            Catch ex As Exception
                cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Pastes scenes from the clipboard payload into the focused chapter. The order of checks
    ''' matters: a focused chapter, text on the clipboard, the FILENAME marker, and a source path
    ''' different from this project must all hold before the user is asked anything.
    ''' </summary>
    Private Sub ctxPasteScenesFromClipboard_Click(sender As System.Object, e As System.EventArgs) Handles ctxPasteScenesFromClipboard.Click

        Dim intChID As Integer
        intChID = FocusedChapterID()
        'check it's worth doing
        If intChID <= 0 Then Exit Sub
        If Not Clipboard.ContainsText Then Exit Sub
        Dim Data As String = Clipboard.GetText
        If Not Data.StartsWith("<FILENAME>") Then
            cLang.TransMsgBox("Use 'Copy to Clipboard' first")
            Exit Sub
        End If

        ' Comparing the embedded path with the current file is the only thing that blocks a paste
        ' back into the project the scenes came from.
        If cXML.ExtractBetweenTags(Data, "<FILENAME>", "</FILENAME>") = cProject.FileWithPath Then
            cLang.TransMsgBox("This feature is designed to transfer scenes between different projects. You can't copy/paste scenes within the same project.")
            Exit Sub
        End If

        Dim mbResult As MsgBoxResult = MsgBoxResult.Cancel
        mbResult = cLang.TransMsgBox("Do you want to merge new characters, items and locations with existing ones? (Discards new ones with identical short names)", MsgBoxStyle.YesNoCancel)
        If mbResult = MsgBoxResult.Cancel Then
            Exit Sub
        End If
        Dim MergeTags As Boolean
        ' Cancel has already exited, so only Yes and No reach here; Yes turns merging on and No
        ' turns it off.
        MergeTags = (mbResult = MsgBoxResult.Yes)

        PasteScenes(cProject, intChID, Data, MergeTags)

        ProcessQueueIfIdle()

    End Sub

    ''' <summary>
    ''' Pastes whole chapters from the clipboard payload. It runs the same checks as the scene
    ''' paste, except that it needs a loaded project instead of a focused chapter, and it flags the
    ''' chapter list for refilling because new chapters are added.
    ''' </summary>
    Private Sub tsmPasteChapters_Click(sender As System.Object, e As System.EventArgs) Handles tsmPasteChapters.Click

        If cProject.IsEmpty Then Exit Sub
        If Not Clipboard.ContainsText Then Exit Sub
        Dim Data As String = Clipboard.GetText

        If Not Data.StartsWith("<FILENAME>") Then
            cLang.TransMsgBox("Use 'Copy to Clipboard' first")
            Exit Sub
        End If
        If cXML.ExtractBetweenTags(Data, "<FILENAME>", "</FILENAME>") = cProject.FileWithPath Then
            cLang.TransMsgBox("You can't copy/paste chapters within the same project. This feature is designed to transfer them between different projects.")
            Exit Sub
        End If

        Dim MergeTags As Boolean

        Dim mbResult As MsgBoxResult = MsgBoxResult.Cancel
        mbResult = cLang.TransMsgBox("Do you want to merge new characters, items and locations with existing ones? (Discards new ones with identical short names)", MsgBoxStyle.YesNoCancel)
        If mbResult = MsgBoxResult.Cancel Then Exit Sub
        MergeTags = (mbResult = MsgBoxResult.Yes)
        PasteChapters(cProject, Data, MergeTags)
        ChapterListNeedsRefill = True
        ProcessQueueIfIdle()

    End Sub

    Private Sub ctxSetStatus_Click(sender As System.Object, e As System.EventArgs) Handles ctxSetStatus.Click

    End Sub

#Region "Word count"

    ''' <summary>
    ''' Asks for confirmation, then overwrites the title of each selected scene with that scene's
    ''' opening text, with no appending and without skipping scenes that already have a title.
    ''' </summary>
    Private Sub SelectedScenesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles mnuToSelectedScenesTitle.Click

        Dim ans As MsgBoxResult = cLang.TransMsgBox("Warning! This will update the TITLE for all selected scenes, using the first line from each. Are you sure?", MsgBoxStyle.YesNo)
        If ans <> MsgBoxResult.Yes Then Exit Sub
        CopyFirstLineTo(LibYW7.eCopyWhat.Scene, LibYW7.eCopyWhere.Title, False, False)

    End Sub

    ''' <summary>
    ''' Copies the opening text of a set of scenes into their title or description. What picks the
    ''' scenes: All takes every scene not marked unused, Chapter takes every scene of each selected
    ''' chapter (unused ones included), and Scene takes the selected scenes. Append adds to the
    ''' existing text instead of replacing it, and IgnoreExisting leaves alone any scene whose
    ''' target field is already filled. Defaulted counts the skipped scenes so that one message can
    ''' report them at the end.
    ''' </summary>
    Private Sub CopyFirstLineTo(What As LibYW7.eCopyWhat, Where As LibYW7.eCopyWhere, Append As Boolean, IgnoreExisting As Boolean)

        Dim Defaulted As Integer

        ' Scene IDs are gathered first and processed in a second pass, so all three modes share
        ' the same update code.
        Dim c As Microsoft.VisualBasic.Collection = New Microsoft.VisualBasic.Collection
        Select Case What
            Case eCopyWhat.All
                For Each clsScene As clsScene In cProject.Scenes
                    If Not clsScene.Unused Then
                        c.Add(clsScene.ID)
                    End If
                Next
            Case eCopyWhat.Chapter
                For Each selected As Integer In GetSelectedChapterIDs(Me)
                    With cProject.ChapterByID(selected)
                        For intScene As Integer = 1 To .SceneCount
                            Dim intSCID As Integer = cProject.SceneByID(.SceneIDByIndex(intScene)).ID
                            c.Add(intSCID)
                        Next
                    End With
                Next
            Case eCopyWhat.Scene
                For Each selected As Integer In GetSelectedSceneIDs(Me)
                    c.Add(selected)
                Next
        End Select

        For Each selected As Integer In c
            With cProject.SceneByID(selected)
                Dim Chapter As clsChapter = cProject.ChapterByID(.BelongsToChID)
                ' Scenes in chapters that are not regular chapters, or whose chapter title starts
                ' with @, are skipped and counted.
                If Not (Chapter.RegularChapter) Or (Chapter.Title.StartsWith("@")) Then
                    Defaulted += 1
                    Continue For
                End If
                Dim strScText As String = .PlainText
                strScText = RemoveRawCode(strScText, False) 'removes yWriter and OO raw text
                ' The cut point is the first match of any of the characters . ? ! as reported by
                ' cText.FindFirst, and Strings.Left keeps that many leading characters.
                Dim intPos As Integer = cText.FindFirst(strScText, ".?!")
                ' With no sentence end found, up to 220 characters are taken instead, capped at
                ' the text length; for example, a 150-character scene with no punctuation gives
                ' intPos 150, and an empty scene gives 0.
                If intPos <= 0 Then
                    intPos = 220
                    If intPos > strScText.Length Then intPos = strScText.Length
                End If
                If intPos > 0 Then ' pos = 0 means they're all spaces
                    Dim strText As String
                    strText = Strings.Left(strScText, intPos)
                    strText = Replace(strText, "/*", "")
                    strText = strText.Trim
                    ' Titles are capped at 200 characters plus " ..."; a 260-character first
                    ' sentence becomes its first 200 characters followed by " ...". Descriptions
                    ' are not capped.
                    If Where = eCopyWhere.Title AndAlso strText.Length > 200 Then
                        strText = strText.Substring(0, 200)
                        strText &= " ..."
                    End If
                    ' Balances an opening quote cut off by the sentence split; for example, a
                    ' piece that starts with a double quote and reads "Run, she said." gets a
                    ' closing double quote added. Single quotes are treated the same way.
                    If (strText.StartsWith(ascii_DblQuote) And Not strText.EndsWith(ascii_DblQuote)) Then
                        strText &= ascii_DblQuote
                    End If
                    If (strText.StartsWith("'") And Not strText.EndsWith("'")) Then
                        strText &= "'"
                    End If
                    If strText.Trim.Length > 0 Then
                        If Where = eCopyWhere.Title Then
                            If Not (IgnoreExisting And .Title.Length > 0) Then
                                If Append Then
                                    ' When appending, a space separates the old and new title, and
                                    ' the trim removes the leading space left behind when the old
                                    ' title was empty.
                                    .Title &= " " & strText
                                    .Title = .Title.Trim
                                Else
                                    .Title = strText
                                End If
                            End If
                        ElseIf Where = eCopyWhere.Desc Then
                            If Not (IgnoreExisting And .DescText.Length > 0) Then
                                If Append Then
                                    ' When appending to the description, the new text goes on its
                                    ' own line unless the description was empty.
                                    If .DescText.Length > 0 Then
                                        .DescText &= ControlChars.NewLine & strText
                                    Else
                                        .DescText = strText
                                    End If
                                Else
                                    .DescText = strText
                                End If
                            End If
                        End If
                        ' Saves the scene even if IgnoreExisting left both fields unchanged, as
                        ' long as some text was extracted.
                        .Save()
                    Else
                        ' A piece that is empty after trimming counts as skipped.
                        Defaulted += 1
                    End If
                End If
            End With
        Next

        ProcessQueueIfIdle()

        If Defaulted > 0 Then cLang.TransMsgBox("Skipped " & Defaulted & " scene(s) due to empty content, marked unused, chapter marked as info or chapter title suppressed (starts with @)")

    End Sub

    ''' <summary>
    ''' Same as the selected-scenes command, except that the scenes come from every scene in each
    ''' selected chapter.
    ''' </summary>
    Private Sub SelectedChaptersToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles mnuToSelectedChaptersTitle.Click

        Dim ans As MsgBoxResult = cLang.TransMsgBox("Warning! This will update the TITLE for ALL scenes in the selected chapters, using the first line from each. Are you sure?", MsgBoxStyle.YesNo)
        If ans <> MsgBoxResult.Yes Then Exit Sub
        CopyFirstLineTo(LibYW7.eCopyWhat.Chapter, LibYW7.eCopyWhere.Title, False, False)

    End Sub

    ''' <summary>
    ''' Same as the other two, applied to every scene in the project that is not marked unused.
    ''' </summary>
    Private Sub AllScenesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles mnuToAllScenesTitle.Click

        Dim ans As MsgBoxResult = cLang.TransMsgBox("Warning! This will update the TITLE for EVERY SCENE in the project, using the first line from each. Are you sure?", MsgBoxStyle.YesNo)
        If ans <> MsgBoxResult.Yes Then Exit Sub
        CopyFirstLineTo(LibYW7.eCopyWhat.All, LibYW7.eCopyWhere.Title, False, False)

    End Sub

#End Region

#Region "Help"
    Private Sub HelpToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles HelpToolStripMenuItem.Click

        cLang.TransMsgBox("First, export selected chapters. This will generate a specially-marked-up RTF file you can open with your word processor of choice." & ControlChars.NewLine &
                               "Complete your grammar and spell check, but DO NOT alter or delete the special [CHID] and [SCID] marks." & ControlChars.NewLine &
                               "When proofing is complete, save the file from your word processor as RTF and use yWriter's 'Import Proofed Chapter(s)'." & ControlChars.NewLine &
                               "When importing, yWriter will ONLY replace the content in existing scenes. It will not add new chapters and scenes.")

    End Sub

#End Region

#Region "Progressive Outline Panel"
    ''' <summary>
    ''' Toggles the focused chapter as the end of the front matter: choosing the current end chapter
    ''' again clears the mark to 0. Setting a new end also resets StartNovelChID to 0.
    ''' </summary>
    Private Sub MarkAsLastChapterOfFrontmatter_Click(sender As System.Object, e As System.EventArgs) Handles ctxEndFrontmatter.Click

        Dim intChID As Integer
        Try
            intChID = FocusedChapterID()
            If intChID <= 0 Then Exit Sub
            If cProject.EndFrontMatterChID = intChID Then
                cProject.EndFrontMatterChID = 0
            Else
                cProject.EndFrontMatterChID = intChID
                cProject.StartNovelChID = 0
            End If
            ProgressiveNeedsRefreshing = True
            ProcessQueueIfIdle()
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the focused chapter as the start of the back matter. Unlike the front-matter command,
    ''' choosing the same chapter again does not clear the mark.
    ''' </summary>
    Private Sub MarkAsFirstChapterOfBackmatterToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ctxStartBackmatter.Click

        Dim intChID As Integer
        Try
            intChID = FocusedChapterID()
            If intChID <= 0 Then Exit Sub
            cProject.StartBackmatterChID = intChID
            ProgressiveNeedsRefreshing = True
            ProcessQueueIfIdle()
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Opens a fixed web page through cWWW.WebSiteVisit.
    ''' </summary>
    Private Sub PrinomexLordeliaOnTwitterToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PrinomexLordeliaOnTwitterToolStripMenuItem.Click
        cWWW.WebSiteVisit("http://www.twitter.com/lorbeto")
    End Sub

    ''' <summary>
    ''' Turns the current scene's text into an outline. Line endings are normalised to LF and the
    ''' text is split on LF. One chapter is created before the loop, each blank line starts another
    ''' chapter, and each non-blank line becomes a scene titled with that line in the current
    ''' chapter.
    ''' </summary>
    Private Sub CreateOutlineFromSceneToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles tsbCreateScenesAndChaptersFromScene.Click

        Dim intSCID As Integer = CurrentScID 'scene prior to save
        Dim chCount As Integer = 0
        Dim SceneCount As Integer = 0

        Dim txt As String = "This routine will parse the selected scene and create one new scene for every sentence. It will create a new chapter for every blank line."
        Dim ans As MsgBoxResult = cLang.TransMsgBox(txt, MsgBoxStyle.YesNo)
        If ans = MsgBoxResult.Yes Then
            txt = cProject.SceneByID(intSCID).PlainText.Trim
            cText.CRLF2LF(txt)
            ' Split always returns at least one element, even for an empty string, so the length
            ' check always passes. Example: "A.", "B.", blank, "C." gives 2 chapters and 3 scenes.
            ' Consecutive blank lines each add an empty chapter.
            Dim strLines() As String = Split(txt, ControlChars.Lf)
            If strLines.Length > 0 Then
                chCount += 1
                'first chapter
                Dim ch As New clsChapter
                ch.Title = "New Chapter " & chCount
                cProject.AddChapter(ch)
                ' intChID always holds the ID of the chapter created most recently, so new scenes
                ' go into it.
                Dim intChID As Integer = ch.ID
                For Each l As String In strLines
                    If l.Trim = "" Then
                        'new chapter
                        chCount += 1
                        ch = New clsChapter
                        ch.Title = "New Chapter " & chCount
                        cProject.AddChapter(ch)
                        intChID = ch.ID
                    Else
                        'new scene
                        SceneCount += 1
                        Dim s As New clsScene
                        s.Title = l
                        cProject.AddSceneToProjectAndChapter(s, intChID)
                    End If
                Next
            End If
        End If
        MsgBox("Added " & chCount & " chapters and " & SceneCount & " scenes.")
    End Sub

    ''' <summary>
    ''' Builds chapters and scenes from the tree filled by frmImportOutline. The children of the
    ''' root node Nodes(0) become chapters, and their children become scenes. Each node's Text
    ''' becomes the title and its Tag, converted with CStr, becomes the description.
    ''' </summary>
    Private Sub ApplyOutlineToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles ApplyOutlineToolStripMenuItem.Click

        Dim ofrm As New frmImportOutline
        Dim intSCID As Integer = CurrentScID
        Dim newCount As Integer = 0
        Dim tn As TreeNode
        tn = Nothing
        Try
            ofrm.ShowDialog()
            If Not ofrm.Cancelled Then
                tn = ofrm.TreeView1.Nodes(0)
                For intChapter As Integer = 1 To tn.Nodes.Count
                    Dim tnch As TreeNode = tn.Nodes(intChapter - 1)
                    'new chapter
                    Dim ch As New clsChapter
                    ch.Title = tnch.Text
                    ch.DescText = CStr(tnch.Tag)
                    cProject.AddChapter(ch)
                    Dim newID As Integer = ch.ID
                    For Each tns As TreeNode In tnch.Nodes
                        newCount += 1
                        Dim s As New clsScene
                        s.Title = tns.Text
                        s.DescText = CStr(tns.Tag)
                        cProject.AddSceneToProjectAndChapter(s, newID)
                    Next
                Next
            End If
            ' The summary is wrapped in its own Try with an empty Catch, so a failure while
            ' showing it is ignored. tn stays Nothing after a cancel, so no count is shown then.
            Try
                If tn IsNot Nothing Then
                    MsgBox("Added " & tn.Nodes.Count & " chapters and " & newCount & " scenes.")
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' Recomputes every scene's word count, then the project total, and flags the progress panel
    ''' for refresh. The busy cursor is reset only on the success path.
    ''' </summary>
    Private Sub ForceWordcountToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ForceWordcountToolStripMenuItem.Click

        Try
            cSubs.BusyMouse()
            For Each s As clsScene In cProject.Scenes
                s.ForceWordcount()
            Next
            cProject.Wordcount()
            ProgressiveNeedsRefreshing = True
            cSubs.NormalMouse()
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub OpenContainingFolderToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles OpenContainingFolderToolStripMenuItem.Click

        Try
            ' Only projects loaded as version 5 have an RTF5 folder opened. For any other version
            ' the command does nothing.
            If cProject.LoadedProjectVersion = 5 Then
                cFile.RunFile(IO.Path.Combine(cProject.ProjectPath, "RTF5"))
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' Duplicates each selected scene by cloning it into a new clsScene, then adds each clone to
    ''' the same chapter as its source. A failure on one scene is logged and the rest still go
    ''' ahead.
    ''' </summary>
    Private Sub DuplicateThisSceneToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DuplicateThisSceneToolStripMenuItem.Click

        Dim clsScene As clsScene
        Dim cScenes As New Microsoft.VisualBasic.Collection

        For Each selected As Integer In GetSelectedSceneIDs(Me)
            Try
                With cProject.SceneByID(selected)
                    clsScene = New clsScene
                    .CloneTo(clsScene, cProject.LoadedProjectVersion, cProject.ProjectPath)
                    ' The copy's sort order is set 500 above the source's.
                    clsScene.SortOrder = clsScene.SortOrder + 500
                    cScenes.Add(clsScene)
                End With
            Catch ex As Exception
                cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            End Try
        Next

        ' Clones are added only after the selection has been fully read, so new scenes are never
        ' added while the selected IDs are still being enumerated.
        For Each newscene As clsScene In cScenes
            cProject.AddSceneToProjectAndChapter(newscene, newscene.BelongsToChID)
        Next

        ProgressiveNeedsRecount = True
        ProcessQueueIfIdle()

    End Sub

    ''' <summary>
    ''' Lets the user pick chapters, then exports them to RTF. ByChapter is set after the dialog
    ''' returns, so it overrides whatever the picker left. Errors here are shown to the user as well
    ''' as logged.
    ''' </summary>
    Private Sub tsmExportRTFChapters_Click(sender As System.Object, e As System.EventArgs) Handles tsmExportRTFChapters.Click

        Dim opt As New LibYW7.clsPickOpts
        opt.EnableAllPresets = True
        Dim frm As New frmPickChapters(cProject, opt)
        If frm.ShowDialog <> DialogResult.OK Then Exit Sub
        opt.ByChapter = True
        Try
            Dim x As New LibYW7.clsExportToRTFNew
            x.ExportToRTF(cProject, opt)
        Catch ex As Exception
            modShowError.LogAndShow(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub RegisterToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RegisterToolStripMenuItem.Click

        ' After the registration dialog closes, the registration state is re-read from settings so
        ' that the window title and the Registered flag reflect any change.
        Dim in_frm As New frmReg("YW" & modVersion.yWriterVersion(), "yWriter" & modVersion.yWriterVersion())
        in_frm.ShowDialog()
        CheckReg()
        If Registered Then cLog.AddWarning("Registered to " & RegName, Reflection.MethodBase.GetCurrentMethod)

    End Sub

    ''' <summary>
    ''' Resets the registration fields first, so any failure below leaves the program unregistered.
    ''' It then loads and decrypts the stored name and serial and tests them against three product
    ''' codes in turn, stopping at the first one that passes. The window title is refreshed at the
    ''' end in every case.
    ''' </summary>
    Private Sub CheckReg()

        RegName = ""
        RegSerial = ""
        Registered = False
        Try
            RegName = cDecrypt.DecryptWithUnwrapW(cSettings.sGet("RegName", ""))
            RegSerial = cDecrypt.DecryptWithUnwrapW(cSettings.sGet("RegSer", ""))
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
        Try
            Dim cReg As New clsReg
            If cReg.PassedReg("YW5", RegName, RegSerial) Then Registered = True
            If (Not Registered) AndAlso cReg.PassedReg("YW6", RegName, RegSerial) Then Registered = True
            If (Not Registered) AndAlso cReg.PassedReg("YW7", RegName, RegSerial) Then Registered = True
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
        UpdateWindowTitle()

    End Sub

    ''' <summary>
    ''' Edits the current project's variables. Nothing is written to disk here.
    ''' </summary>
    Private Sub ProjectVariablesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ProjectVariablesToolStripMenuItem.Click

        If cProject.IsEmpty Then Exit Sub
        Dim frm As New frmProjectVar
        frm.DisplayVar(cProject, cProject.cVars, "Project variables")
        frm.ShowDialog()

    End Sub

    ''' <summary>
    ''' Edits the global variables, then always writes them to GLOBALS_FILE as XML once the dialog
    ''' closes, whether or not anything was changed.
    ''' </summary>
    Private Sub GlobalVariablesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles GlobalVariablesToolStripMenuItem.Click

        Dim frm As New frmProjectVar
        frm.DisplayVar(cProject, LibYW7.modGlobals.cVarsGlobal, "Global variables")
        frm.ShowDialog()
        Try
            Dim s As New System.Text.StringBuilder
            LibYW7.modGlobals.cVarsGlobal.WriteXML(s)
            cFile.WriteUnicodeForced(LibYW7.modGlobals.GLOBALS_FILE, s.ToString)
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' Edits the first SMTP server in the collection (index 1) or a new one if there is none. The
    ''' same cServer instance given to the form is then added or replaced and saved, but only if the
    ''' dialog was not cancelled.
    ''' </summary>
    Private Sub ConfigureSMTPServerToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ConfigureSMTPServerToolStripMenuItem.Click
        Try
            Dim cServer As clsServer
            If cSMTPServers.Servers.Count > 0 Then
                cServer = cSMTPServers.Servers(1)
            Else
                cServer = New clsServer
            End If
            Dim ofrm As New frmEditMailServer
            ofrm.DataToForm(cServer, False)
            ofrm.ShowDialog()
            If Not ofrm.Cancelled Then
                cSMTPServers.AddReplace(cServer)
                cSMTPServers.SaveServers()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub ConfigureRecipientEmailToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ConfigureRecipientEmailToolStripMenuItem.Click
        ConfigureEmail()
    End Sub

    ''' <summary>
    ''' Asks for the backup email address, starting from the stored value. It returns True only when
    ''' a new address containing @ is saved. InputBox returns an empty string on cancel, so a cancel
    ''' also returns False.
    ''' </summary>
    Private Function ConfigureEmail() As Boolean

        Dim curemail As String
        curemail = cSettings.sGet("EmailBackupAddr", "")
        Dim email As String = InputBox("Enter the email address to send your backup to", "Email Backup", curemail)
        If email.Length = 0 Then Return False
        If Not email.Contains("@") Then
            MsgBox("Email address must contain @")
            Return False
        ElseIf Not email = "" Then
            cSettings.sSet("EmailBackupAddr", email)
            Return True
        Else
            Return False
        End If

    End Function
End Class
