' Walks the user through creating a new project on a tabbed wizard, one tab per page, with the
' page tracked in CurrentPage rather than by the tab control. Next checks the current page with
' ConfirmPageOK before moving on, and on the last page it returns DialogResult OK. Cancel returns
' Cancel, and both only hide the form instead of closing it. On load DefaultPath points to a
' "yWriter Projects" folder, and each change to the title rebuilds the project path from
' DefaultPath plus a cleaned title. The final page summarises the author, the title and the
' resulting .yw7 file.
Option Strict On
Option Explicit On
Imports LibLorbetoWin.Globals
Friend Class frmProjectWizard
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Zero-based tab index that DisplayCurrentPage clamps to the tab range; the
	''' SelectedIndexChanged handler forces the tab control back to it, so clicking a tab header
	''' cannot skip validation.
	''' </summary>
	Private CurrentPage As Integer 'Current page
	''' <summary>
	''' Base folder set on load or by cmdPickPath; the title handler appends the cleaned title to it
	''' to form the project path.
	''' </summary>
	Private DefaultPath As String 'Default path

	'Go back to previous page
    Private Sub cmdBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBack.Click
		' No lower bound is checked here; DisplayCurrentPage raises anything below 0 back to 0.
		CurrentPage = CurrentPage - 1 'Goto prev page
		DisplayCurrentPage() 'Update page
	End Sub
	
	'User clicked cancel
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		cLog.AddAction("User clicked cancel")
		Me.DialogResult = Windows.Forms.DialogResult.Cancel
		Me.Hide()
	End Sub
	
	'Go to next page
    Private Sub cmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
		Try
			' Only pages 1 to 3 have checks; any other page passes straight through.
			If ConfirmPageOK = True Then
                ' With five tabs, index 4 is the last one, so Next finishes the wizard there
                ' instead of advancing.
                If CurrentPage = TabControl1.TabPages.Count - 1 Then 'Last Page
                    cLog.AddAction("Project wizard complete")
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Me.Hide()
                Else 'Not last page
                    cLog.AddAction("Showing next page")
                    CurrentPage = CurrentPage + 1 'Goto next page
                    DisplayCurrentPage() 'Update page
                End If
			End If
		Catch ex As Exception
			' This also catches the exception ConfirmPageOK rethrows on the path page, so a
			' failure to create the folder is logged and shown to the user.
			cLog.AddAction(ex, CType(System.Reflection.MethodInfo.GetCurrentMethod, System.Reflection.MethodBase))
			MsgBox(ex.Message)
		End Try
	End Sub
	 
	'Get project path
	Private Sub cmdPickPath_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPickPath.Click
		Try
			Dim fDir As String
			' An empty result means no folder was chosen, so the current path is kept.
			fDir = cFileSel.GetPath(DefaultPath, True)
			If fDir <> "" Then
				' Updating DefaultPath too means later title edits build on the picked folder.
				DefaultPath = cFile.AddSlashIfMissing(fDir)
				txtProjectpath.Text = DefaultPath
			End If
		Catch ex As Exception
			cLog.AddAction(ex, CType(System.Reflection.MethodInfo.GetCurrentMethod, System.Reflection.MethodBase))
		End Try
	End Sub

    'Show form and prepare fields for first page
    Private Sub frmProjectWizard_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.yWriter7ico
        'Default path
        Try
            ' Falls back to the local application folder when the Documents folder is missing.
            If cFile.FolderExists(cSpecialFolders.MyDocsFolder) Then
                DefaultPath = IO.Path.Combine(cSpecialFolders.MyDocsFolder, "yWriter Projects")
            Else
                cLog.AddAction("User's Documents folder not defined or does not exist. Using the local app folder instead.")
                DefaultPath = IO.Path.Combine(cSpecialFolders.LocalAppFolderNoVersion, "yWriter Projects")
            End If
            cLog.AddAction("Saving to " & DefaultPath)
            txtProjectpath.Text = DefaultPath
            cFile.MkMissingDir(txtProjectpath.Text)
            cTheme.SetTheme(Me)
        Catch ex As Exception
            cLog.AddAction(ex, CType(System.Reflection.MethodInfo.GetCurrentMethod, System.Reflection.MethodBase))
        End Try
        ' Set after the path setup so that page 0 still shows even if that setup threw.
        CurrentPage = 0
        DisplayCurrentPage()
        Try
            If cLang.CurrentLanguage <> "English" Then
                Text = cLang.GetTranslation(Text)
                cLang.TranslateForm(Me)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, CType(System.Reflection.MethodInfo.GetCurrentMethod, System.Reflection.MethodBase))
        End Try
        cFormFont.SetFormFont(Me, cUIFont.UIFont)
    End Sub

    'Display current page
    Private Sub DisplayCurrentPage()
        If CurrentPage < 0 Then CurrentPage = 0
        If CurrentPage >= TabControl1.TabPages.Count Then CurrentPage = TabControl1.TabPages.Count - 1
        cmdNext.Text = "Next >>"
        ' The last-page branch leaves cmdBack as the previous page set it, which is visible
        ' whenever that page was a middle one.
        If CurrentPage = 0 Then 'First page
            cmdBack.Visible = False
        ElseIf CurrentPage = TabControl1.TabPages.Count - 1 Then 'Last Page
            cmdNext.Text = "Finish"
        Else
            cmdBack.Visible = True
        End If
        ' SelectTab raises SelectedIndexChanged, whose handler sets the same index again.
        TabControl1.SelectTab(CurrentPage)

        Select Case CurrentPage
            Case 1
                txtProjTitle.Focus()
            Case 2
                txtAuthor.Focus()
            Case 3
                txtProjectpath.Focus()
            ' The summary is rebuilt each time this page is shown, so it reflects edits made on
            ' earlier pages.
            Case 4
                lblAuthor.Text = "Author: " & txtAuthor.Text
                lblTitle.Text = "Title: " & txtProjTitle.Text
                DisplayProjectFile()
        End Select
        'Pop stack
        cDelay.DoEvents()
    End Sub
	
	'Confirm page requirements have been met
	Private Function ConfirmPageOK() As Boolean
		Try
			' Starts as passing; only a failed check or a refusal clears it.
			ConfirmPageOK = True
			Select Case CurrentPage
				Case 1 'Check title is set
					If Trim(txtProjTitle.Text) = "" Then
						ConfirmPageOK = False
                        cLang.TransMsgBox("Please specify a project title")
                    End If
				Case 2 'Check author is set
					If Trim(txtAuthor.Text) = "" Then
						ConfirmPageOK = False
                        cLang.TransMsgBox("Please specify the author's name")
                    End If
				Case 3 'Check path is set and create if required
					If txtProjectpath.Text.Trim = "" Then
						ConfirmPageOK = False
                        cLang.TransMsgBox("Please specify a path to store the project in")
                    ElseIf txtProjectpath.Text.Length <= 3 Then
						ConfirmPageOK = False
                        cLang.TransMsgBox("Please specify a path to store the project in (E.g. C:\My Documents\New Project\")
                    ElseIf txtProjectpath.Text.StartsWith("\") And Not txtProjectpath.Text.StartsWith("\\") Then
						ConfirmPageOK = False
                        cLang.TransMsgBox("You must specify the FULL path. E.g. 'C:\yWriter Projects\My Project\', not just '\My Project\'")
                    ElseIf Not cFile.FolderExists(txtProjectpath.Text) Then
                        ' Answering No keeps the user on this page.
                        If cLang.TransMsgBox("The project path does not exist. Do you want to create it?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                            ConfirmPageOK = False
                        Else
                            cLog.AddAction("Creating " & txtProjectpath.Text)
                            cFile.MkMissingDir(txtProjectpath.Text)
                            txtProjectpath.Text = cFile.AddSlashIfMissing(txtProjectpath.Text)
                        End If
					Else 'Make sure path ends with \
						txtProjectpath.Text = cFile.AddSlashIfMissing(txtProjectpath.Text)
                    End If
            End Select
        Catch ex As Exception
            cLog.AddAction(ex, CType(System.Reflection.MethodInfo.GetCurrentMethod, System.Reflection.MethodBase))
            ConfirmPageOK = False
            ' Only errors on the path page are rethrown, reaching cmdNext_Click's handler; on
            ' other pages the method just returns False.
            If CurrentPage = 3 Then Throw ex
        End Try
    End Function

    'Cancel wizard
    Private Sub frmProjectWizard_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If eventArgs.CloseReason = CloseReason.UserClosing Then
            cLog.AddAction("Wizard form closed")
        End If
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        TabControl1.SelectedIndex = CurrentPage
    End Sub

    'Strip special characters from file name
    Private Function CleanFile() As String
        ' This fallback name is used when the title is empty or when stripping its characters
        ' throws.
        CleanFile = "NewProject"
        If txtProjTitle.Text.Length = 0 Then Exit Function
        Try
            CleanFile = cFile.StripBadFileChar(txtProjTitle.Text).Trim
            ' A 40-character title, for example, keeps only its first 30 characters.
            If Len(CleanFile) > 30 Then
                CleanFile = Microsoft.VisualBasic.Left(CleanFile, 30)
            End If
        Catch ex As Exception
        End Try
    End Function

    Private Sub txtProjTitle_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProjTitle.TextChanged
        Try
            ' Each keystroke in the title overwrites the path box, discarding manual edits to it.
            ' A folder picked with cmdPickPath survives because it lives in DefaultPath.
            txtProjectpath.Text = cFile.AddSlashIfMissing(DefaultPath) & cFile.AddSlashIfMissing(CleanFile.Trim)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only if wired up elsewhere.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DisplayProjectFile()
    End Sub

    Private Sub DisplayProjectFile()
        ' A path of "...\My Book\" with the title "My Book" shows "...\My Book\My Book.yw7".
        lblPath.Text = cFile.AddSlashIfMissing(txtProjectpath.Text) & CleanFile.Trim & ".yw7"
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DisplayProjectFile()
    End Sub
End Class
