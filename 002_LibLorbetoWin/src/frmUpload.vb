' Shows the progress of an FTP upload of a list of local files to a site looked up by name in
' FTPUpload.modGlobals.cSites. DoUpload checks the site details, connects, changes folder, sets
' ASCII or binary mode, then uploads each file in turn. It updates the labels from its own loop
' and from clsFTP's progress events. Failures are reported by message box when interactive, or by
' the FTPErrorMsg event when Silent. A retry after a failed file shrinks the caller's collection
' and calls DoUpload again.
Imports LibLorbeto
Imports LibLorbetoWin.Globals

Friend Class frmUpload

    ''' <summary>
    ''' Reset at the start of each DoUpload, and its negation is the result when every file has been
    ''' sent.
    ''' </summary>
    Private FTPError As Boolean
    ''' <summary>
    ''' Holds the latest error text, which is written to the log and shown or raised.
    ''' </summary>
    Private FTPErrorMessage As String = ""

    Public Event ClosedForm()
    Public Event FTPErrorMsg(ByVal ErrorMessage As String)
    Public Event FTPFinished()
    ''' <summary>
    ''' Carries the same "File x of y - n kb" text as the labels, so a host can show progress
    ''' elsewhere.
    ''' </summary>
    Public Event FTPProgress(ByVal strMessage As String)

    Private Sub frmUpload_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        RaiseEvent ClosedForm()
    End Sub

    Private Sub frmUpload_Load(sender As Object, e As EventArgs) Handles Me.Load
        Call ClearForm()
    End Sub


    ''' <summary>
    ''' Returns True only after the loop ends; every early Exit Function leaves the default False.
    ''' FilesWithPaths is a 1-based Collection that a retry changes in place.
    ''' </summary>
    Public Function DoUpload(ByVal SiteName As String, ByVal DestFolder As String, ByRef FilesWithPaths As Collection, ByVal AsciiUpload As Boolean, ByVal Silent As Boolean, ByVal PASV As Boolean) As Boolean
        Dim cFTP As clsFTP = New clsFTP()
        ' Handlers are attached to a new clsFTP on each call, including each recursive retry.
        AddHandler cFTP.TransferProgress, AddressOf cFTP_TransferProgress
        AddHandler cFTP.TransferringFile, AddressOf cFTP_TransferringFile
        FTPError = False
        Me.Text = "Uploading to: " & SiteName
        lblSiteAndPath.Text = "Dest: " & DestFolder
        Application.DoEvents()
        Dim i As Integer, j As Integer
        Dim TotalCount As Integer = FilesWithPaths.Count
        Dim ThisFileWithPath As String
        Dim Site As FTPUpload.clsSite = FTPUpload.modGlobals.cSites.SiteByName(SiteName)
        Dim AsciiMsg As String
        If AsciiUpload Then
            AsciiMsg = " (Ascii)"
        Else
            AsciiMsg = " (Binary)"
        End If

        ' Or evaluates all three tests; any blank field aborts before connecting, without hiding
        ' the form or raising FTPFinished.
        If Site.Address = "" Or Site.Login = "" Or Site.Password = "" Then
            Me.FTPErrorMessage = "Site details incomplete - " & SiteName & " - upload failed."
            cLog.LogEvent(FTPErrorMessage)
            If Not Silent Then
                MsgBox(FTPErrorMessage)
            Else
                RaiseEvent FTPErrorMsg(FTPErrorMessage)
            End If
            Exit Function
        End If
        ' If the site's default is also empty, no folder change is attempted.
        If DestFolder = "" Then
            DestFolder = Site.DefaultDest
        End If

        Try
            cFTP.OpenConnection(Site.Address, Site.Port, Site.Login, Site.Password, False)
        Catch ex As Exception
            FTPErrorMessage = ex.Message
            cLog.LogEvent(FTPErrorMessage)
            ' Silent mode makes one attempt; interactive mode offers one retry.
            If Silent Then
                RaiseEvent FTPErrorMsg(FTPErrorMessage)
                Me.Hide()
                Exit Function
            Else
                If MsgBox("Could not connect to " & Site.Address & " (" & FTPErrorMessage & ")", MsgBoxStyle.RetryCancel) = MsgBoxResult.Retry Then
                    Try
                        cFTP.OpenConnection(Site.Address, Site.Port, Site.Login, Site.Password, False)
                    Catch ex1 As Exception
                        FTPErrorMessage = ex1.Message
                        cLog.LogEvent(FTPErrorMessage)
                        MsgBox("Failed on second attempt to connect to " & Site.Address & " (" & FTPErrorMessage & ")")
                        Me.Hide()
                        Exit Function
                    End Try
                Else
                    Me.Hide()
                    Exit Function
                End If
            End If
        End Try

        If DestFolder <> "" Then
            Try
                cFTP.SetFTPDirectory(DestFolder)
            Catch ex As Exception
                FTPErrorMessage = ex.Message
                cLog.LogEvent(FTPErrorMessage)
                If Silent Then
                    RaiseEvent FTPErrorMsg("Could not change directory to " & DestFolder & " (" & FTPErrorMessage & ")")
                Else
                    MsgBox("Could not change directory to " & DestFolder & " (" & FTPErrorMessage & ")")
                End If
                ' Close errors are ignored so the folder error stays the one reported.
                Try
                    cFTP.CloseConnection()
                Catch ex1 As Exception
                End Try
                Me.Hide()
                Exit Function
            End Try
        End If

        Try
            If AsciiUpload Then
                cFTP.SetTransferASCII()
            Else
                cFTP.SetTransferBinary()
            End If
        Catch ex As Exception
            FTPErrorMessage = ex.Message
            cLog.LogEvent(FTPErrorMessage)
            If Silent Then
                RaiseEvent FTPErrorMsg("Could not set FTP mode")
            Else
                MsgBox("Could not set FTP mode")
            End If
            Try
                cFTP.CloseConnection()
            Catch ex1 As Exception
            End Try
            Me.Hide()
            Exit Function
        End Try

        ' TotalCount is read before the loop; items are indexed from 1.
        For i = 1 To TotalCount

            ThisFileWithPath = CStr(FilesWithPaths.Item(i))
            lblFileXofY.Text = "File " & i & " of " & FilesWithPaths.Count & AsciiMsg
            lblFileOnly.Text = cFile.FileOnly(ThisFileWithPath)
            lblPath.Text = cFile.PathOnly(ThisFileWithPath)
            ' Math.Round rounds halves to even: 1,536 bytes gives 1.5 and shows "2kb", and 2,560
            ' bytes gives 2.5 and also "2kb".
            lblMbDone.Text = "0 of " & Math.Round(cFile.Filesize(ThisFileWithPath) / 1024, 0) & "kb"

            RaiseEvent FTPProgress("Uploading " & lblFileXofY.Text & " - " & lblMbDone.Text)
            Application.DoEvents()
            cLog.AddAction("Uploading " & ThisFileWithPath & " to " & Site.Address)
            Try
                cFTP.UploadFile(ThisFileWithPath)
            Catch ex As Exception
                Try
                    cFTP.CloseConnection()
                Catch ex1 As Exception
                End Try
                FTPErrorMessage = ex.Message
                ' Unlike the earlier failures, this event is raised in interactive mode too.
                RaiseEvent FTPErrorMsg(FTPErrorMessage)
                If Not Silent Then
                    If MsgBox("Upload failed: " & cFile.FileOnly(ThisFileWithPath) & " (" & ex.Message & ")", MsgBoxStyle.RetryCancel) = MsgBoxResult.Retry Then
                        Call ClearForm()
                        ' Example: if file 3 of 5 fails, item 1 is removed twice, so the
                        ' collection holds files 3 to 5. The nested call then reconnects, using
                        ' the folder already resolved above.
                        For j = 1 To i - 1
                            FilesWithPaths.Remove(1)
                        Next
                        DoUpload = DoUpload(SiteName, DestFolder, FilesWithPaths, AsciiUpload, Silent, PASV)
                        Exit Function
                    Else
                        RaiseEvent FTPFinished()
                        DoUpload = False
                        Exit Function
                    End If
                Else
                    RaiseEvent FTPFinished()
                    DoUpload = False
                    Exit Function
                End If
            End Try
        Next
        Try
            cFTP.CloseConnection()
        Catch ex As Exception
        End Try
        Try
            RemoveHandler cFTP.TransferProgress, AddressOf cFTP_TransferProgress
        Catch ex As Exception
        End Try

        Call ClearForm()
        DoUpload = Not FTPError
        RaiseEvent FTPFinished()

    End Function

    ''' <summary>
    ''' Maximum is set before Value, since a Value above Maximum throws. A total above
    ''' Integer.MaxValue makes CInt throw; either error is logged. Example: 512,000 of 1,048,576
    ''' bytes shows "500 of 1024kb".
    ''' </summary>
    Private Sub cFTP_TransferProgress(ByVal NumBytes As Integer, ByVal TotalBytes As Long)
        Try
            ProgressBar1.Maximum = CInt(TotalBytes)
            ProgressBar1.Value = NumBytes
            lblMbDone.Text = Math.Round(NumBytes / 1024, 0) & " of " & Math.Round(TotalBytes / 1024, 0) & "kb"
            RaiseEvent FTPProgress("Uploading " & lblFileXofY.Text & " - " & lblMbDone.Text)
            Application.DoEvents()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Shows the file name that clsFTP reports for the transfer in progress.
    ''' </summary>
    Private Sub cFTP_TransferringFile(ByVal ActualFilename As String)
        Try
            lblFileOnly.Text = ActualFilename
            Application.DoEvents()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' A Maximum of 1 keeps a Value of 0 valid; this runs on load, before a retry and after the
    ''' last file.
    ''' </summary>
    Private Sub ClearForm()
        lblFileXofY.Text = ""
        lblFileOnly.Text = ""
        lblPath.Text = ""
        lblSiteAndPath.Text = ""
        lblMbDone.Text = ""
        ProgressBar1.Maximum = 1
        ProgressBar1.Value = 0
    End Sub

End Class
