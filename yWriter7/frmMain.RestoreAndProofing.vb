' Runs main-window menu and toolbar commands against the open project in cProject: restoring a
' complete autobackup zip into a new folder, stripping formatting, merging scenes, exporting
' chapters for proofing and reading the proofed file back, plus several exports and help messages.
' Most handlers wrap their work in Try/Catch and pass failures to LogAndShow, so an error ends
' only that command and the form stays open. Proofing export and import work as a pair: chapters
' go out as RTF or DOCX markup, and the edited file is parsed back into scenes of the same
' project. The merge and clipboard commands check scene locks first, and the format reset checks
' for open editor windows.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.IO
Imports System.Text
Imports LibLorbetoWin
Imports LibLorbetoWin.Globals
Imports App = LibLorbetoWin.App.App
Imports yWriter7.MainFormSubs

Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Builds the list of complete autobackups, lets the user pick one, then unzips it into a
	''' folder they choose. The project on disk is never overwritten.
	''' </summary>
	Private Sub RestoreAutobackupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RestoreAutobackupToolStripMenuItem.Click
		Try

			Dim cBack As New LibYW7.clsBackupProject
			Dim fileList As New LibLorbeto.clsCollection(Of String)
			' Searches the project's autobackups folder and its subfolders for every .zip file and
			' collects the results in fileList.
			cFile.FillFilesRecursed(cBack.AutobackupsFolder(Me.cProject.ProjectPath), "*.zip", fileList)
			Dim colComplete As New Collection
			Dim sFile As String
			' Three naming patterns count as a complete backup. The file name may start with "Full
			' Backup", or the name without its extension may end with "Full Backup" or
			' "_complete". Any other zip, such as a single-scene backup, is skipped.
			For Each sFile In fileList
				If cFile.FileOnly(sFile).StartsWith("Full Backup") Then
					colComplete.Add(System.IO.Path.Combine(cBack.AutobackupsFolder(Me.cProject.ProjectPath), sFile))
				ElseIf cFile.FileWithoutExt(sFile).EndsWith("Full Backup") Then
					colComplete.Add(System.IO.Path.Combine(cBack.AutobackupsFolder(Me.cProject.ProjectPath), sFile))
				ElseIf cFile.FileWithoutExt(sFile).EndsWith("_complete") Then
					colComplete.Add(System.IO.Path.Combine(cBack.AutobackupsFolder(Me.cProject.ProjectPath), sFile))
				End If
			Next

			' With no complete backups, the dialog would open with nothing selectable, so the user
			' is sent to the per-scene backup viewer instead.
			If colComplete.Count < 1 Then
				MsgBox("There are no complete autobackups for this project. You should check Tools - Backups - View Autobackups to see whether any individual scenes have been saved out.")
				Exit Sub
			End If

			Dim frmRA As frmRestoreAutobackup
			frmRA = New frmRestoreAutobackup
			For Each sFile In colComplete
				frmRA.listAB.Items.Add(sFile)
			Next
			' Preselects the first entry so that OK without a click still returns a backup. The
			' list cannot be empty here because of the earlier check.
			frmRA.listAB.SelectedIndex = 0
			frmRA.ShowDialog()
			If Not frmRA.Cancelled Then
				Dim sViewFile As String = CStr(frmRA.listAB.SelectedItem)
				If sViewFile Is Nothing Then
					Exit Sub
				End If
				Dim bLoop As Boolean
				Dim sNewFFolder As String
				' Repeats the folder prompt until the check below passes. A blank path means the
				' user cancelled, and the restore ends without extracting anything.
				Do
					bLoop = True
					sNewFFolder = cFileSel.GetPath(MyComputer.FileSystem.SpecialDirectories.MyDocuments, "Create a folder to hold this project", True)
					If sNewFFolder = "" Then
						Exit Sub
					End If
					' bLoop starts each pass as True and is cleared only when this check finds a
					' project file in the chosen folder. That sends the user back to pick again.
					If cFile.FileExists(System.IO.Path.Combine(sNewFFolder, "*.yw5")) Then
						bLoop = False
						MsgBox("You must pick an empty folder - or at the very least, one which does not already contain a yWriter5 (YW5) project")
					End If
				Loop Until bLoop

				cSubs.BusyMouse()
				' Creates the target folder if the picker returned a path that does not exist yet,
				' so the unzip has somewhere to write.
				cFile.MkMissingDir(sNewFFolder)
				Dim zz As New LibLorbeto.SJZip.clsUnZip(sViewFile)
				If zz.UnPackAll(sNewFFolder) Then
					cSubs.NormalMouse()
					MsgBox("Your project has been extracted to " & sNewFFolder)
					' On success, opens the folder that contains the new project folder, so the
					' restored project is in view.
					cFile.RunFile(cFile.PathOnly(sNewFFolder), cFile.PathOnly(sNewFFolder))
				Else
					cSubs.NormalMouse()
					MsgBox("There was an error extracting the project. You might like to try extracting the file manually.")
					' On failure, opens the folder that holds the zip itself, so the user can
					' extract it by hand as the message suggests.
					cFile.RunFile(cFile.PathOnly(sViewFile), cFile.PathOnly(sViewFile))
				End If
			End If
		Catch ex As Exception
			LogAndShow(ex, System.Reflection.MethodInfo.GetCurrentMethod)
		End Try
	End Sub

	Private Sub RemoveFormattingFromAllScenesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveFormattingFromAllScenesToolStripMenuItem.Click
		' Stops here when EditorWindowsOpenWarning returns True. Presumably that function has
		' already told the user about the open editors.
		If EditorWindowsOpenWarning() Then Exit Sub

		If MsgBox("WARNING!" & vbNewLine & "This will remove bold, italics, underline and all other formatting from every scene in your project. Are you sure?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
			' Takes a complete backup before the reset, because the formatting loss cannot be
			' undone from inside the program.
			DoCompleteBackup(False)
			ResetFormattingAcrossAllScenes()
		End If
	End Sub

	Private Sub ResetFormattingAcrossAllScenes()
		cSubs.BusyMouse()
		Try
			' Each scene is saved as soon as it is converted. An exception stops the remaining
			' scenes and is logged and shown, so earlier scenes stay converted.
			For Each cSc As LibYW7.clsScene In cProject.Scenes
				' Replacing Markup with PlainText throws away every formatting code. A scene in
				' bold and italics, for example, comes back as the same words with no styling.
				cSc.Markup = cSc.PlainText
				cSc.Save()
			Next
		Catch ex As Exception
			LogAndShow(ex, System.Reflection.MethodInfo.GetCurrentMethod)
		End Try
		cSubs.NormalMouse()
	End Sub

	Private Sub PrintSceneListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintSceneListToolStripMenuItem.Click
		Try
			' Prints a scene list for every chapter, with tags turned off. The report is written
			' to a new temporary file name with ".html" appended.
			Dim ReportGen As New LibYW7.clsPrintSceneList(Me.cProject)
			Dim cOpt As New LibYW7.clsPickOpts
			cOpt.PrintSceneListWithTags = False
			For Each cCh As LibYW7.clsChapter In cProject.Chapters
				cOpt.colPickedChIDs.Add(cCh.ID, "", Nothing, Nothing)
			Next
			Dim sTemp As String = Path.GetTempFileName & ".html"
			cOpt.ReportFile = sTemp
			' PrintProgress receives progress events only for the duration of the Print call. The
			' handler is detached once printing returns.
			AddHandler ReportGen.PrintProgress, AddressOf PrintProgress
			ReportGen.Print(cOpt)
			RemoveHandler ReportGen.PrintProgress, AddressOf PrintProgress
		Catch ex As Exception
			LogAndShow(ex, System.Reflection.MethodInfo.GetCurrentMethod)
		End Try
	End Sub

	Private Sub OpenProjectFolderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenProjectFolderToolStripMenuItem.Click
		cFile.RunFile(cProject.ProjectPath)
	End Sub

	Private Sub tsmDailyLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmDailyLog.Click
		If cProject.IsEmpty Then Exit Sub

		Dim wf As New frmWordLog
		wf.DataToForm(cProject)
		wf.ShowDialog()
		Try
			' Saves after the log dialog closes, because the dialog may have changed data in
			' cProject. A failed save is logged and shown, and the recount flag below is still
			' set.
			SaveProject(False)
		Catch ex As Exception
			LogAndShow(ex, System.Reflection.MethodInfo.GetCurrentMethod)
		End Try

		' Flags the progressive word counts for recalculation, since the daily log dialog may have
		' changed them.
		ProgressiveNeedsRecount = True
	End Sub

	Private Sub NewNoteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewNoteToolStripMenuItem.Click
		SetupNoteForNew()
	End Sub

	Private Sub mnuNull_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNull.Click
		Exit Sub
	End Sub

	Private Sub _mnuUDW_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _mnuUDW_0.Click
		Exit Sub
	End Sub

	Private Sub YWriterWikiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles YWriterWikiToolStripMenuItem.Click
		cWWW.WebSiteVisit("http://sites.google.com/site/examplewiki/")
	End Sub

	Private Sub tsmItemReportsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmItemReportsToolStripMenuItem.Click

	End Sub

	Private Sub RenumberScenesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenumberScenesToolStripMenuItem.Click
		' FocusedChapterID is zero or negative when no chapter is focused, so the command needs a
		' chapter selection first.
		Dim nChID As Integer = FocusedChapterID
		If nChID <= 0 Then
			cLang.TransMsgBox("Select a chapter first")
			Exit Sub
		End If
		Try
			If MsgBox("This will attempt to renumber the scene titles in this chapter, replacing the first number found with the next in sequence. Are you sure?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
				' Per the prompt, RenumberScenes replaces the first number in each scene title of
				' this chapter with the next number in sequence.
				cProject.RenumberScenes(nChID)
			End If
		Catch ex As Exception
			LogAndShow(ex, System.Reflection.MethodInfo.GetCurrentMethod)
		End Try
	End Sub

	''' <summary>
	''' Merges every selected scene into the first one selected, then deletes the others. The lock
	''' check runs over the whole selection before anything changes, so a locked scene aborts the
	''' merge with no scene altered.
	''' </summary>
	Private Sub CombineSelectedScenesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CombineSelectedScenesToolStripMenuItem.Click
		Dim cScIDs As LibLorbeto.clsCollection(Of Integer)
		Dim nSc, i, k As Integer
		Dim cSc1, cSc2 As LibYW7.clsScene
		Dim rtf1 As StringBuilder
		If MsgBox("This will combine the selected scenes, using the viewpoint from the first one and appending the title, descripion and content from the rest." & vbNewLine & "Are you sure?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

		cScIDs = MainFormSubs.GetSelectedSceneIDs(Me)
		If cScIDs.Count = 0 Then
			MsgBox("Select one or more scenes first")
			Exit Sub
		End If
		For Each n As Integer In cScIDs
			If cProject.SceneByID(n).Locked Then
				MsgBox("Merge cancelled. One or more of the selected scenes is locked. Please close all editor windows before trying again.")
				Exit Sub
			End If
		Next

		rtf1 = New StringBuilder
		' clsCollection is read from index 1 here, so Item(1) is the first selected scene and
		' becomes the merge target. The loop below starts at 2.
		nSc = cScIDs.Item(1)
		k = cProject.ChapterThatOwns(nSc).ID
		cSc1 = cProject.SceneByID(nSc)

		For i = 2 To cScIDs.Count
			nSc = cScIDs.Item(i)
			cSc2 = cProject.SceneByID(nSc)
			' Copies the characters, locations and items of each absorbed scene onto the target
			' through the AddXByID calls.
			For k = 1 To cSc2.CharCount
				cSc1.AddCharByID(cSc2.CharID(k))
			Next
			For k = 1 To cSc2.LocationCount
				cSc1.AddLocationByID(cSc2.LocationID(k))
			Next
			For k = 1 To cSc2.ItemCount
				cSc1.AddItemByID(cSc2.ItemID(k))
			Next
			cSc1.Notes = cSc1.Notes & vbNewLine & cSc2.Notes
			' Text fields are joined in selection order. For example, titles "Arrival" and "Storm"
			' become "Arrival Storm". Notes, description and content are joined with a line break,
			' while title, goal, conflict and outcome are joined with a space.
			cSc1.Title = cSc1.Title & " " & cSc2.Title
			cSc1.DescText = cSc1.DescText & vbNewLine & cSc2.DescText
			rtf1.Clear()
			rtf1.Append(cSc1.Markup)
			rtf1.Append(vbNewLine)
			rtf1.Append(cSc2.Markup)
			cSc1.Markup = rtf1.ToString
			cSc1.Goal = cSc1.Goal & " " & cSc2.Goal
			cSc1.Conflict = cSc1.Conflict & " " & cSc2.Conflict
			cSc1.Outcome = cSc1.Outcome & " " & cSc2.Outcome
			' The source scene is deleted only after all its content has been copied into cSc1.
			cProject.DeleteSceneByID(cSc2.ID)
		Next
		' Raises the target scene's save event once, after every scene has been folded in, and
		' then saves the whole project.
		cSc1.TriggerSaveEvent()

		cProject.QuickSave()
		MsgBox("Scenes merged. Excess scenes were moved to the Trash folder.")
	End Sub

	Private Sub ManualGermanHTMLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManualGermanHTMLToolStripMenuItem.Click
		Try
			Dim sHelp As String
			sHelp = System.IO.Path.Combine(App.Path, "help")
			sHelp = System.IO.Path.Combine(sHelp, "index_ger.htm")
			cHelp.ShowHelp(sHelp)
		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' Exports the selected chapters as one proofing document. The user chooses RTF or DOCX through
	''' the file extension they give.
	''' </summary>
	Private Sub ExportForProofingMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportForProofingMenuItem.Click
		Dim i As Integer
		Dim cSelCh As LibLorbeto.clsCollection(Of Integer)
		Dim bAllCh As Boolean = False

		cSelCh = MainFormSubs.GetSelectedChapterIDs(Me)
		If cSelCh.Count = 0 Then
			MsgBox("Select one or more chapters first")
			Exit Sub
		End If
		' When the user answers Yes, bAllCh is set and passed to the proofing markup builder, so
		' unused scenes and chapters are included in the export.
		If MsgBox("Include unused scenes and chapters?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then bAllCh = True

		Try

			Dim sBuff, sFile As String
			Dim rtf As System.Text.StringBuilder
			Dim x As Boolean
			sBuff = ""
			rtf = New System.Text.StringBuilder
			' Joins each chapter's proofing markup in selection order into a single buffer, which
			' is then converted to the output format.
			For Each i In cSelCh
				rtf.Append(LibYW7.modProofing.ChapterProofAsMarkup(cProject, i, bAllCh))
			Next

			' Whether to prompt before overwriting an existing file depends on the saved
			' "OverwriteExport" setting, which is inverted here. If that setting is False, the
			' user is asked.
			sFile = cFileSel.GetOutputFilename("Specify your export file", cProject.ExportFolder, "Proofing Chapters.rtf", "*.rtf;*.docx", Not cSettings.sGet("OverwriteExport", CBool(False)))
			If sFile <> "" Then
				sBuff = rtf.ToString
				' The extension chooses the writer. An extension other than rtf or docx leaves x
				' False, so nothing is written and no message appears.
				If cFile.ExtOnly(sFile).ToLower = "rtf" Then
					x = cFile.WriteAsciiForced(sFile, cRTF.MarkupToRTF(sBuff, CurrentEditorFont, False))
				ElseIf cFile.ExtOnly(sFile).ToLower = "docx" Then
					Dim cDocxOut As New LibLorbeto.DocX.clsWriteDocX
					x = cDocxOut.WriteMarkup(sBuff, sFile)
				End If
				If x Then
					MsgBox("Exported " & CStr(MainFormSubs.GetSelectedChapterIDs(Me).Count) & " chapter(s)")
					cFile.RunFile(cFile.PathOnly(sFile))
				End If
			End If
		Catch ex As Exception
			LogAndShow(ex, System.Reflection.MethodInfo.GetCurrentMethod)
		End Try
	End Sub

	''' <summary>
	''' Reads a proofing file back in and matches its content to scenes of the current project. This
	''' is why the file must come from the same project.
	''' </summary>
	Private Sub ImportProofedChaptersMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportProofedChaptersMenuItem.Click
		If MsgBox("When importing proofed chapters, it's essential they were exported from the same project. Continue?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
		Try
			Dim sFile As String
			sFile = cFileSel.AskForFilename("Select your chapter export file", "Proofing Chapters.rtf", cProject.ExportFolder, "*.rtf;*.docx")
			Dim rtf1, sBuff As String
			Dim i As Integer = 0
			If sFile <> "" Then
				If cFile.ExtOnly(sFile).ToLower = "rtf" Then
					rtf1 = cFile.ReadAsciiForcedF(sFile)
					' Running the RTF through a rich text box converts it back to markup before it
					' is parsed. A DOCX file is read straight to markup instead.
					sBuff = cRTF.PassThroughRichTextBox(rtf1)
					i = LibYW7.modProofing.ExtractProofedChapters(cProject, sBuff)
				ElseIf cFile.ExtOnly(sFile).ToLower = "docx" Then
					Dim md As String
					Dim docxImport As New LibLorbeto.DocX.clsReadDocX
					md = docxImport.ReadFileToMarkup(sFile)
					i = LibYW7.modProofing.ExtractProofedChaptersFromMarkup(cProject, md)
				End If
				' i is the number of scenes updated, and the message appears only when it is above
				' zero. DisplayProject refreshes the view in every case where a file was chosen.
				If i > 0 Then
					MsgBox("Imported content for " & CStr(i) & " scene(s)")
				End If
				DisplayProject()
			End If
		Catch ex As Exception
			LogAndShow(ex, System.Reflection.MethodInfo.GetCurrentMethod)
		End Try
	End Sub

	Private Sub WhyIsThisSoftwareFreeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		cWWW.VisitLorbetoComAu("WhyFree.html")
	End Sub

	''' <summary>
	''' Builds the caption from the project state. For example, a project titled "Tides" by "Ann"
	''' produces "Tides by Ann - " followed by App.Title, then the registration suffix. Nothing
	''' changes when cProject is Nothing.
	''' </summary>
	Private Sub UpdateWindowTitle()
		If cProject IsNot Nothing Then
			If cProject.IsEmpty Then
				Me.Text = App.Title & " (c) Lorbeto Software"
			Else
				Me.Text = cProject.Title & " by " & cProject.AuthorName & " - " & App.Title
			End If
			If Registered Then
				Me.Text = Me.Text & " (Registered Version)"
			Else
				Me.Text = Me.Text & " (Unregistered Version - click Help then Register to support this software)"
			End If
		End If
	End Sub

	Private Sub tssWordcount_Click(sender As Object, e As EventArgs) Handles tssWordcount.Click

	End Sub

	Private Sub txtChapterDesc_TextChanged(sender As Object, e As EventArgs) Handles txtChapterDesc.TextChanged

	End Sub

	Private Sub ToEbookToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToEbookToolStripMenuItem.Click
		Try
			Dim eOpts As New LibYW7.clsEbookExportSettings
			' Default ebook settings are passed with an empty second argument. Once the export
			' returns, the progress bar is hidden and the status text updated.
			ExportToEbook(eOpts, "")
			tssProgress.Visible = False
			tssPrintProgress.Text = "Export Done"
			' Lets the form repaint right away, so the finished status shows before the handler
			' returns.
			cDelay.DoEvents()
		Catch ex As Exception
			tssPrintProgress.Text = "Export Failed"
			LogAndShow(ex, System.Reflection.MethodInfo.GetCurrentMethod)
		End Try
	End Sub

	Private Sub DuplicateWordsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DuplicateWordsToolStripMenuItem.Click
		' Starts a regular-expression search for a word repeated after a single space, such as
		' "the the". The \b anchors stop "and andrew" from matching.
		StartNewSearch("\b(\w+) \1\b", True, False, True)
	End Sub

	Private Sub tsbExportToLaTeX_Click(sender As Object, e As EventArgs) Handles tsbExportToLaTeX.Click
		Try
			Dim cPo As New LibYW7.clsPickOpts

			cPo.EnableLatexSelect = True
			' The pick dialog fills cPo with the chosen chapters and LaTeX options. Export returns
			' the .tex path, or an empty string when nothing is written.
			Dim frmPick As New frmPickChapters(Me.cProject, cPo)
			If frmPick.ShowDialog = DialogResult.OK Then
				Dim cEl As New LibYW7.clsExportToLaTeX
				Dim sTexFile As String = cEl.Export(cProject, cPo)
				If sTexFile <> "" Then
					cFile.RunFile(sTexFile)
				End If
			End If
		Catch ex As Exception
			LogAndShow(ex, System.Reflection.MethodInfo.GetCurrentMethod)
		End Try
	End Sub

	Private Sub KeyboardShortcutsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KeyboardShortcutsToolStripMenuItem.Click
		MsgBox("Ctrl+Shift+X - Export to LaTeX" & vbNewLine & "Ctrl+Shift+E - Edit current scene" & vbNewLine & "Ctrl+Shift+S - Save project" & vbNewLine & "Ctrl+Shift+B - Backup entire project")
	End Sub

	Private Sub ProjectNotesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProjectNotesToolStripMenuItem.Click
		Dim cXnotes As New LibYW7.clsExportNotes
		Try
			If cXnotes.Export(cProject) Then
				cFile.RunFile(cProject.ExportFolder)
			End If
		Catch ex As Exception
			LogAndShow(ex, System.Reflection.MethodInfo.GetCurrentMethod)
		End Try
	End Sub

	Private Sub LaTeXHelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LaTeXHelpToolStripMenuItem.Click
		MsgBox("See Project Settings to customise LaTeX header." & vbNewLine & "If the very first word in the scene is '<TEX>' (uppercase) then all text in the scene is exported as-is. In other words, you need to mark up the rest of the scene using LaTeX code." & vbNewLine & vbNewLine & "You can also insert blocks of LaTeX code into ordinary scenes by enclosing each section between <TEX and /TEX> tags")
		MsgBox("Note that scenes starting with <html> are ignored by the LaTeX exporter.")
	End Sub

	Private Sub EbookHelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EbookHelpToolStripMenuItem.Click
		MsgBox("If the very first word in the scene is '<html>' (lowercase) then all text in the scene is exported as-is. In other words, you need to mark up the rest of the scene using valid HTML code." & vbNewLine & "If you put a project.css file in the main project folder, you can override the CSS in the exported ebook.")
		MsgBox("Note that scenes starting with <TEX> and sections enclosed by <TEX and /TEX> are ignored by the ebook html exporter.")
	End Sub

	Private Sub LikeYWriterOnFacebookToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LikeYWriterOnFacebookToolStripMenuItem.Click
		Call cWWW.WebSiteVisit("http://www.facebook.com/examplewriter")
	End Sub

	Private Sub ctxScenesToClipboard_Click(sender As Object, e As EventArgs) Handles ctxScenesToClipboard.Click
		Dim cScIDs As LibLorbeto.clsCollection(Of Integer) = MainFormSubs.GetSelectedSceneIDs(Me)
		Dim frmBuff As String
		' Clears the clipboard before the lock check, so it is left empty if a locked scene stops
		' the copy.
		Clipboard.Clear()
		Try
			For Each n As Integer In cScIDs
				If cProject.SceneByID(n).Locked Then
					MsgBox("Please close the editor window for this scene first.")
					Exit Sub
				End If
			Next
		Catch ex As Exception
			cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
		End Try
		Try
			' Puts the project's file path in a FILENAME tag at the front of the packaged scenes,
			' so the data on the clipboard records which project it came from.
			frmBuff = "<FILENAME>" & cProject.FileWithPath & "</FILENAME>" & vbNewLine & LibYW7.modPackage.PackageScenes(cProject, cScIDs)
			Clipboard.Clear()
			Clipboard.SetText(frmBuff)
		Catch ex As Exception
			cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
		End Try
	End Sub

	''' <summary>
	''' Keeps the user on the chapters and scenes tab while no project is loaded, or while the
	''' loaded project is empty.
	''' </summary>
	Private Sub TabControlMain_TabIndexChanged(ByVal Sender As Object, ByVal e As System.EventArgs) Handles TabControlMain.SelectedIndexChanged
		If Me.TabControlMain.SelectedIndex <> Me.TabChapterScenes.TabIndex Then
			If Me.cProject Is Nothing Then
				Me.TabControlMain.SelectedIndex = Me.TabChapterScenes.TabIndex
			Else
				If Me.cProject.IsEmpty Then Me.TabControlMain.SelectedIndex = Me.TabChapterScenes.TabIndex
			End If
		End If
	End Sub

End Class
