' Downloads files, or a whole remote folder when the first name is "*", from a site looked up by
' name in a global site list, showing per-file and per-job progress on this form. DoDownload
' drives the job: it checks the site details, connects, changes to the source folder, then
' transfers the files. The transfer object's TransferProgress and TransferringFile events feed the
' two handlers, which update labels and forward FTPProgress to the caller. Silent decides whether
' errors go to message boxes or to FTPErrorMsg. FTPFinished is raised at the end and on transfer
' failures, but not on the early site, connection or directory exits.
Imports LibLorbeto
Public Class frmDownload


	'Handle events in the calling project
	Public Event ClosedForm()
	Public Event FTPErrorMsg(ByVal ErrorMessage As String)
	Public Event FTPFinished()
	Public Event FTPProgress(ByVal strMessage As String)
	''' <summary>
	''' Set when a transfer returns False without throwing, and it becomes the function result. It
	''' is reset at the start of each call, including the recursive retry.
	''' </summary>
	Private FTPError As Boolean


	Private FTPErrorMessage As String = ""

	Private Sub frmUpload_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
		RaiseEvent ClosedForm()
	End Sub

	Private Sub frmUpload_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		ClearForm()
	End Sub

	''' <summary>
	''' Returns True only when no transfer reported failure, and False on every early exit.
	''' FileNames is indexed from 1.
	''' </summary>
	Public Function DoDownload(ByVal SiteName As String, ByVal SourceFolder As String, ByVal FileNames As clsCollection(Of String), ByVal DestFolder As String, ByVal AsciiDownload As Boolean, ByVal Silent As Boolean) As Boolean

		Dim strFilename As String
		Dim i, ic As Int32
		Dim blnWildCard As Boolean = False
		Dim cFTP As New clsFTPFluent
		Dim strTickers As String = ""
		Dim cSite As FTPUpload.clsSite
		Dim blnSSL As Boolean

		'Reinitialise
		DoDownload = False
		FTPError = False

		''Set up event handlers
		AddHandler cFTP.TransferProgress, AddressOf cFTP_TransferProgress
		AddHandler cFTP.TransferringFile, AddressOf cFTP_TransferringFile


		Me.Text = "Downloading From: " & SiteName
		Me.lblSiteAndPath.Text = "Source: " & SourceFolder
		' Lets the form repaint before the blocking network calls that follow.
		Application.DoEvents()

		ic = FileNames.Count

		cSite = FTPUpload.modGlobals.cSites.SiteByName((SiteName))
		blnSSL = cSite.UseSSL

		'Switch to BINARY or ASCII
		Try
			If AsciiDownload Then
				cFTP.SetTransferASCII(False)
			Else
				cFTP.SetTransferBinary(False)
			End If
		Catch ex As Exception
		End Try

		'Check we have site login details
		If (((cSite.Address = "") Or (cSite.Login = "") Or (cSite.Password = ""))) Then
			' A blank address, login or password stops the job before any connection is attempted.
			FTPErrorMessage = "Site details incomplete - " & SiteName & " - download failed."
			Globals.modGlobals.cLog.LogEvent(FTPErrorMessage)
			If Not Silent Then
				MsgBox(FTPErrorMessage)
			Else
				RaiseEvent FTPErrorMsg(FTPErrorMessage)
			End If
			Exit Function
		End If

		'Set up source folder
		If SourceFolder = "" Then SourceFolder = cSite.DefaultDest

		Try
			lblFileOnly.Text = "Connecting to " & cSite.Address
			Application.DoEvents()
			' A False return is turned into an exception, so a refused connection and a thrown
			' error share the same handling.
			If Not cFTP.OpenConnection((cSite.Address), CInt(cSite.Port), (cSite.Login), (cSite.Password), blnSSL) Then Throw New Exception("connection not opened")

		Catch ex As Exception
			FTPErrorMessage = ex.Message
			Globals.modGlobals.cLog.LogEvent(FTPErrorMessage)
			If Silent Then
				RaiseEvent FTPErrorMsg(FTPErrorMessage)
				Me.Hide()
				Exit Function
			Else
				' Outside silent mode the user gets exactly one retry. A second failure, or
				' choosing Cancel, hides the form and returns False.
				If MsgBox("Could not connect to " & cSite.Address & " (" & FTPErrorMessage & ")", MsgBoxStyle.RetryCancel) = MsgBoxResult.Retry Then
					Try
						If Not cFTP.OpenConnection((cSite.Address), CInt(cSite.Port), (cSite.Login), (cSite.Password), blnSSL) Then Throw New Exception("connection not opened")
					Catch ex3 As Exception
						FTPErrorMessage = ex3.Message
						Globals.modGlobals.cLog.LogEvent(FTPErrorMessage)
						MsgBox("Failed on second attempt to connect to " & cSite.Address & " (" & FTPErrorMessage & ")")
						Me.Hide()
						Exit Function
					End Try
				Else
					Me.Hide()
					Exit Function
				End If
			End If
		End Try

		' This is skipped when SourceFolder is still empty after falling back to the site's
		' DefaultDest.
		If SourceFolder <> "" Then
			Try
				cFTP.SetFTPDirectory(SourceFolder)
			Catch ex As Exception
				FTPErrorMessage = ex.Message
				Globals.modGlobals.cLog.LogEvent(FTPErrorMessage)
				If Silent Then
					RaiseEvent FTPErrorMsg("Could not change directory to " & SourceFolder & " (" & FTPErrorMessage & ")")
				Else
					MsgBox("Could not change directory to " & SourceFolder & " (" & FTPErrorMessage & ")")
				End If
				Try
					cFTP.CloseConnection()
				Catch
				End Try
				Me.Hide()
				Exit Function
			End Try

		End If


		'Check for wildcard specifying full download
		If ((FileNames.Count > 0)) Then
				'...check for wildcard
			If (FileNames(1) = "*") Then
				Try
					' A leading "*" downloads all of SourceFolder into DestFolder and skips the
					' per-file loop, so any other names in the list are ignored.
					If Not cFTP.DownloadFolder(SourceFolder, DestFolder, False) Then FTPError = True
				Catch ex As Exception
					Try
						cFTP.CloseConnection()
					Catch
					End Try
					FTPErrorMessage = ex.Message
					Globals.modGlobals.cLog.LogEvent(FTPErrorMessage)
					RaiseEvent FTPErrorMsg(FTPErrorMessage)
					If Not Silent Then
						MsgBox("Download failed: " & SourceFolder & " (" & FTPErrorMessage & ")")
					End If
					RaiseEvent FTPFinished()
					Return False
				End Try
				blnWildCard = True
			End If
		End If

		If Not blnWildCard Then
			Try
				' In the wildcard path JobProgress keeps the maximum of 1 set by ClearForm.
				JobProgress.Maximum = FileNames.Count
			Catch ex As Exception
			End Try

			'Main processing loop
			For i = 1 To FileNames.Count
				Try
					JobProgress.Value = i
				Catch ex As Exception
				End Try

				strFilename = FileNames.Item(i)
				lblFileXofY.Text = "File " & i & " of " & FileNames.Count & strTickers
				' The size is read from strFilename through cFile.Filesize. For example, 2048
				' bytes shows "0 of 2kb".
				lblMbDone.Text = "0 of " & Math.Round(Globals.modGlobals.cFile.Filesize(strFilename) / 1024, 0) & "kb"
				RaiseEvent FTPProgress("Downloading " & lblFileXofY.Text & " - " & lblMbDone.Text)

				Application.DoEvents()
				Globals.modGlobals.cLog.AddAction("Downloading " & strFilename & " from " & cSite.Address)

				Try
					' The remote name is the file part of strFilename and the local target is
					' strFilename itself. DestFolder is not used on this path.
					If Not cFTP.DownloadFile(Globals.modGlobals.cFile.FileOnly(strFilename), strFilename) Then FTPError = True
				Catch ex As Exception
					Try
						cFTP.CloseConnection()
					Catch
					End Try
					FTPErrorMessage = ex.Message
					RaiseEvent FTPErrorMsg(FTPErrorMessage)
					If Not Silent Then
						If MsgBox("Download failed: " & Globals.modGlobals.cFile.FileOnly(strFilename) & " (" & ex.Message & ")", MsgBoxStyle.RetryCancel) = MsgBoxResult.Retry Then
							Call ClearForm()
							' Failing on file 3, for example, removes names 1 and 2, so the failed
							' file becomes item 1 of the recursive call. That call reconnects,
							' because the connection was closed above.
							For j As Integer = 1 To i - 1
								FileNames.Remove(1)
							Next
							Return DoDownload(SiteName, SourceFolder, FileNames, DestFolder, AsciiDownload, Silent)
						Else
							RaiseEvent FTPFinished()
							Return False
						End If
					Else
						RaiseEvent FTPFinished()
						Return False
					End If
				End Try
			Next
		End If

		'Should be done now!
		Try
			cFTP.CloseConnection()
		Catch ex As Exception
		End Try

		Try
			RemoveHandler cFTP.TransferProgress, AddressOf cFTP_TransferProgress
		Catch ex As Exception
		End Try

		ClearForm()

		DoDownload = Not FTPError
		RaiseEvent FTPFinished()

	End Function

	''' <summary>
	''' PercentTransferred must lie between 0 and 100. Otherwise ProgressBar.Value throws, and the
	''' exception is logged rather than stopping the transfer.
	''' </summary>
	Private Sub cFTP_TransferProgress(ByVal Bytestransferred As Long, ByVal PercentTransferred As Int32, ByVal FileNumber As Int32, ByVal FileCount As Int32, ByVal LocalPath As String)
		Try
			ProgressBar1.Maximum = 100
			ProgressBar1.Value = PercentTransferred
			lblFileOnly.Text = Globals.modGlobals.cFile.FileOnly(LocalPath)
			lblPath.Text = Globals.modGlobals.cFile.PathOnly(LocalPath)
			' The byte count is shown as whole kilobytes, for example 1536000 bytes as "1500kb".
			lblMbDone.Text = Math.Round(Bytestransferred / 1024, 0) & "kb"

			RaiseEvent FTPProgress("Downloading " & Globals.modGlobals.cFile.FileOnly(LocalPath) & " - " & lblMbDone.Text)
			Application.DoEvents()


		Catch ex As Exception
			Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
		End Try
	End Sub

	''' <summary>
	''' Shows the name the transfer object reports for the file now being transferred.
	''' </summary>
	Private Sub cFTP_TransferringFile(ByVal ActualFilename As String)
		Try
			lblFileOnly.Text = ActualFilename
			Application.DoEvents()
		Catch ex As Exception
			Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
		End Try
	End Sub

	''' <summary>
	''' Resets all labels and both progress bars. It runs on load, before a retry and after a
	''' completed job.
	''' </summary>
	Private Sub ClearForm()

		lblFileXofY.Text = ""
		lblFileOnly.Text = ""
		lblPath.Text = ""
		lblSiteAndPath.Text = ""
		lblMbDone.Text = ""

		ProgressBar1.Value = 0
		ProgressBar1.Maximum = 100
		JobProgress.Value = 0
		JobProgress.Maximum = 1
	End Sub
End Class
