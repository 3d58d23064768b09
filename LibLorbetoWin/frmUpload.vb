' Shows the progress of uploading local files to a named FTP site and reports the outcome through
' events or message boxes. DoUpload looks up the site's details, opens a clsFTPFluent connection,
' changes to the destination folder, expands wildcard names into FileInfo objects and passes them
' all to UploadFiles in one call. The connection's progress events drive the two progress bars and
' labels during the transfer, and Application.DoEvents lets the form repaint during the blocking
' work. The Silent argument chooses between modal message boxes and the FTPErrorMsg event, and the
' early-exit failure paths hide the form.
Imports LibLorbeto
Imports System.Collections.ObjectModel
Imports System.IO

Friend Class frmUpload

    ''' <summary>
    ''' Set when site details are incomplete or UploadFiles reports failure; its negation becomes
    ''' DoUpload's return value.
    ''' </summary>
    Private FTPError As Boolean 'flag errors
    ''' <summary>
    ''' Text of the latest failure, reused in message boxes and FTPErrorMsg arguments.
    ''' </summary>
    Private FTPErrorMessage As String = ""

    'Events declarations
    Public Event ClosedForm()
    Public Event FTPErrorMsg(ByVal ErrorMessage As String)
    Public Event FTPFinished()
    Public Event FTPProgress(ByVal strMessage As String)

    ''' <summary>
    ''' Set by HaltUploads and by closing the form, and cleared at the start of each DoUpload.
    ''' </summary>
    Private Halt As Boolean = False  'Used to indicate whether to begin halting upload

    Private Sub frmUpload_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        RaiseEvent ClosedForm()
    End Sub

    ''' <summary>
    ''' Blanks the labels and resets both bars before the form is first shown.
    ''' </summary>
    Private Sub frmUpload_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ClearForm()
    End Sub

    Public Sub HaltUploads()
        'Used for stopping the upload components
        Halt = True
    End Sub

    ''' <summary>
    ''' Returns True only when the site details are complete and UploadFiles succeeds. A failed
    ''' connection or directory change hides the form and returns the default False, and an
    ''' unexpected exception closes the connection, raises FTPErrorMsg and returns False.
    ''' FTPFinished is raised only when the outer Try runs to its end.
    ''' </summary>
    Public Function DoUpload(ByVal SiteName As String, ByVal DestFolder As String, ByVal FilesWithPaths As clsCollection(Of String), ByVal AsciiUpload As Boolean, ByVal Silent As Boolean) As Boolean
        'Does the actual upload, obtaining site details from the sites module
        Dim cFTP As clsFTPFluent = Nothing
        Try
            Dim bUseSSL As Boolean
            Dim cSite As FTPUpload.clsSite
            Dim FilesForUpload As Collection(Of FileInfo)
            Dim bUploadOK As Boolean
            ' Resets per-call state so a halt or error from an earlier call does not carry over.
            Halt = False
            bUploadOK = False
            cFTP = New LibLorbeto.clsFTPFluent()
            ' Handlers are attached before connecting so progress from the first file reaches the
            ' form.
            AddHandler cFTP.TransferProgress, AddressOf cFTP_TransferProgress
            AddHandler cFTP.TransferringFile, AddressOf cFTP_TransferringFile
            FTPError = False
            Me.Text = "Uploading to: " & SiteName
            Me.lblSiteAndPath.Text = "Dest: " & DestFolder
            ' Lets the new caption and label paint before the connection work blocks the UI
            ' thread.
            Application.DoEvents()
            FilesWithPaths.Count()
            cSite = FTPUpload.cSites.SiteByName(SiteName)
            bUseSSL = cSite.UseSSL
            Try
                If AsciiUpload Then
                    cFTP.SetTransferASCII(False)
                Else
                    cFTP.SetTransferBinary(False)
                End If
            Catch ex As Exception
                'possible compatibility problem - continue anyway without setting it.
            End Try
            ' A blank address, login or password stops the upload before connecting; the failure
            ' is logged, shown or raised depending on Silent, and the cleanup below still runs and
            ' returns False.
            If cSite.Address = "" Or cSite.Login = "" Or cSite.Password = "" Then
                FTPErrorMessage = "Site details incomplete - " & SiteName & " - upload failed."
                FTPError = True
                Globals.cLog.LogEvent(FTPErrorMessage)
                If Not Silent Then
                    MsgBox(FTPErrorMessage, MsgBoxStyle.ApplicationModal)
                Else
                    RaiseEvent FTPErrorMsg(FTPErrorMessage)
                End If
            Else
                ' An empty destination falls back to the site's default; if that is also empty no
                ' directory change is made and files go to the connection's current directory.
                If DestFolder = "" Then
                    DestFolder = cSite.DefaultDest
                End If
                lblFileOnly.Text = "Connecting to " & cSite.Address
                Application.DoEvents()

                ' Silent mode gives up at once; interactively the user may retry once, and a
                ' second failure or Cancel hides the form and returns False.
                If Not cFTP.OpenConnection(cSite.Address, cSite.Port, cSite.Login, cSite.Password, bUseSSL) Then
                    'unable to connect
                    If Silent Then
                        FTPErrorMessage = "Could not connect to " & cSite.Address
                        RaiseEvent FTPErrorMsg(FTPErrorMessage)
                        Me.Hide()
                        Exit Function
                    Else
                        If MsgBox("Could not connect to " & cSite.Address & " (" & FTPErrorMessage & ")", MsgBoxStyle.RetryCancel) = MsgBoxResult.Retry Then
                            Try
                                ' A False result is turned into an exception so it and a thrown
                                ' error reach the same handler.
                                If Not cFTP.OpenConnection(cSite.Address, cSite.Port, cSite.Login, cSite.Password, bUseSSL) Then Throw New Exception("connection not opened")
                            Catch eRepeatConnect As Exception
                                FTPErrorMessage = eRepeatConnect.Message
                                Globals.cLog.LogEvent(FTPErrorMessage)
                                MsgBox("Failed on second attempt to connect to " & cSite.Address & " (" & FTPErrorMessage & ")", MsgBoxStyle.ApplicationModal)
                                Me.Hide()
                                Exit Function
                            End Try
                        Else
                            Me.Hide()
                            Exit Function
                        End If
                    End If
                End If

                ' A failed directory change is reported, the connection closed, and the method
                ' returns False without uploading.
                If DestFolder <> "" Then
                    Try
                        cFTP.SetFTPDirectory(DestFolder)
                    Catch ex As Exception
                        FTPErrorMessage = ex.Message
                        Globals.cLog.LogEvent(FTPErrorMessage)
                        If Silent Then
                            RaiseEvent FTPErrorMsg("Could not change directory to " & DestFolder & " (" & FTPErrorMessage & ")")
                        Else
                            MsgBox("Could not change directory to " & DestFolder & " (" & FTPErrorMessage & ")", MsgBoxStyle.ApplicationModal)
                        End If
                        ' Close errors are ignored so the directory failure is what gets reported.
                        Try
                            cFTP.CloseConnection()
                        Catch exClose As Exception
                        End Try
                        Me.Hide()
                        Exit Function
                    End Try
                End If
                ' Turns names such as C:\out\*.txt into one FileInfo per matching file.
                FilesForUpload = ExpandAllWildcards(FilesWithPaths)

                Try
                    ' The job bar counts files; any error setting it is ignored so it cannot stop
                    ' the upload.
                    JobProgress.Maximum = FilesForUpload.Count
                Catch pErr As Exception
                End Try
                ' A False result marks the whole call failed; in silent mode nothing is raised for
                ' it, and only the return value reports it.
                bUploadOK = cFTP.UploadFiles(FilesForUpload, DestFolder)
                If Not bUploadOK Then
                    If Not Silent Then
                        MsgBox("Error uploading one or more files.", MsgBoxStyle.ApplicationModal)
                    End If
                    FTPError = True
                End If
            End If
            ' Runs on both the success and incomplete-site paths; errors while closing are
            ' ignored.
            Try
                cFTP.CloseConnection()
            Catch ex As Exception
            End Try
            Try
                RemoveHandler cFTP.TransferProgress, AddressOf cFTP_TransferProgress


            Catch ex As Exception
            End Try
            ClearForm()
            DoUpload = Not FTPError
            RaiseEvent FTPFinished()
        Catch ex As Exception
            ' cFTP is still Nothing if the failure came before it was created.
            If cFTP IsNot Nothing Then
                Try
                    cFTP.CloseConnection()
                Catch exClose As Exception
                End Try
            End If
            RaiseEvent FTPErrorMsg(ex.Message)
            Me.Hide()
            DoUpload = False
        End Try
    End Function

    ''' <summary>
    ''' Names containing ? or * are matched only against files directly in their own folder, not
    ''' subfolders; C:\out\*.txt yields one entry per .txt file in C:\out. Plain names are added
    ''' without checking that they exist, and a file matched by two entries appears twice.
    ''' </summary>
    Private Function ExpandAllWildcards(ByVal colFilenames As clsCollection(Of String)) As Collection(Of FileInfo)
        'Gives a collection of FileInfos from a collection of filenames (either with or without wildcards)
        ExpandAllWildcards = New Collection(Of FileInfo)
        For Each eachFilename As String In colFilenames
            If eachFilename.Contains("?") Or eachFilename.Contains("*") Then
                For Each eachGlobbedFile As String In Directory.GetFiles(Globals.cFile.PathOnly(eachFilename), Path.GetFileName(eachFilename), SearchOption.TopDirectoryOnly)
                    ExpandAllWildcards.Add(My.Computer.FileSystem.GetFileInfo(eachGlobbedFile))
                Next
            Else
                ExpandAllWildcards.Add(My.Computer.FileSystem.GetFileInfo(eachFilename))
            End If
        Next eachFilename

    End Function

    ''' <summary>
    ''' The per-file bar shows the current file's percentage and the job bar the file number, so
    ''' with 5 files and FileNumber 3 it stands at 3 of 5.
    ''' </summary>
    Private Sub cFTP_TransferProgress(ByVal Bytestransferred As Long, ByVal PercentTransferred As Integer, ByVal FileNumber As Integer, ByVal FileCount As Integer, ByVal LocalPath As String)
        Try
            ProgressBar1.Maximum = 100
            ProgressBar1.Value = PercentTransferred
            Try
                ' Guarded because a Value above the job bar's Maximum throws.
                JobProgress.Value = FileNumber
            Catch pErr As Exception
            End Try
            ' Bytes are shown as whole kilobytes: 1,536,000 bytes gives 1500kb.
            lblMbDone.Text = System.Math.Round(Bytestransferred / 1024, 0) & "kb"
            lblFileOnly.Text = Globals.cFile.FileOnly(LocalPath)
            lblPath.Text = Globals.cFile.PathOnly(LocalPath)
            ' Forwards the same progress to listeners, reusing the kilobyte text just built.
            RaiseEvent FTPProgress("Uploading " & Globals.cFile.FileOnly(LocalPath) & " - " & lblMbDone.Text)
            Application.DoEvents()
        Catch eTrap As System.Exception
            ' Errors are logged here and not passed back to the connection that raised the event.
            Globals.cLog.AddAction(eTrap, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub cFTP_TransferringFile(ByVal ActualFilename As String)
        Try
            lblFileOnly.Text = ActualFilename
            Application.DoEvents()
        Catch eTrap As System.Exception
            Globals.cLog.AddAction(eTrap, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Value is zeroed before Maximum drops to 1, so the reset never leaves Value above Maximum.
    ''' </summary>
    Private Sub ClearForm()
        lblFileXofY.Text = ""
        lblFileOnly.Text = ""
        lblPath.Text = ""
        lblSiteAndPath.Text = ""
        lblMbDone.Text = ""
        ProgressBar1.Maximum = 100
        ProgressBar1.Value = 0
        JobProgress.Value = 0
        JobProgress.Maximum = 1
    End Sub

    ''' <summary>
    ''' Closing the window raises the halt flag in the same way as HaltUploads.
    ''' </summary>
    Private Sub frmUpload_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Halt = True
    End Sub
End Class
