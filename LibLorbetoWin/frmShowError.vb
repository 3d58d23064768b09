' A modal error-report dialog. ShowError handles two recognised messages with a plain message box.
' For any other error it fills in the error text, the flushed log file and the name and email
' saved last time, then shows itself modally. While it is open, Submit builds a URL-encoded form
' body and posts it through cHttp. The Dirty flag is reset by ShowError and set by any edit of
' txtUserMessage, and it decides whether the user's comment is sent.
Imports System.Reflection
Imports System.Text
Imports LibLorbeto
Imports LibLorbetoWin.Globals

Public Class frmShowError
    ''' <summary>
    ''' Only when this is True does cmdSubmit_Click add the Cmt field, so an untouched message box
    ''' is never posted.
    ''' </summary>
    Private Dirty As Boolean
    ''' <summary>
    ''' Empty means cmdHelp_Click shows the built-in explanation instead of a help page.
    ''' </summary>
    Private HelpPage As String = ""
    Private cHttp As New LibLorbeto.clsHttp

    ''' <summary>
    ''' Clearing the flag leaves the message box's current text out of the next submission unless it
    ''' is edited again.
    ''' </summary>
    Public Sub MakeClean()
        Dirty = False
    End Sub

    Private Sub frmShowError_Load(sender As Object, e As EventArgs) Handles Me.Load
        modGlobals.cLang.TranslateForm(Me)
    End Sub

    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        ' Close, not Hide: under Mono a dialog ended by Hide leaves the other windows disabled.
        Me.Close()
    End Sub

    Public Sub ShowError(ErrorMessage As String, Method As MethodBase, HelpIndex As String)
        Dim strData As String

        ' Both recognised messages return before any field is set, so the dialog never opens and
        ' HelpPage keeps its previous value.
        If ErrorMessage.Contains("\My Dropbox\") Then
            MsgBox("Reading and writing directly to dropbox is not recommended. I suggest using a local data folder and syncing it to/from Dropbox using yCopy2")
            Return
        End If

        If ErrorMessage.Contains("Decompress failed on chunk") Then
            MsgBox("Encrypted ebooks are not supported, and this file appears to be encrypted")
            Return
        End If

        HelpPage = HelpIndex

        strData = ""
        ' Method and its DeclaringType are dereferenced without checks, so both must be non-null.
        txtError.Text = ErrorMessage & " in " & Method.Name & " of " & Method.DeclaringType.Name
        Dirty = False

        txtLog.Text = "No log file"
        ' Pending actions are flushed first so the loaded log includes them. A failed flush is
        ' only reported, and the file is still loaded.
        If modGlobals.cFile.FileExists(modGlobals.cLog.CurrentLogFilename) Then
            Try
                modGlobals.cLog.WriteActionsToLog()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            modGlobals.cFile.LoadTextFile(modGlobals.cLog.CurrentLogFilename, strData, False)
            txtLog.Text = strData
        End If

        ' These values are the ones cmdSubmit_Click stored on the last submission.
        txtName.Text = modGlobals.cSettings.sGet("ErrorRptUsername", "Name")
        txtEmail.Text = modGlobals.cSettings.sGet("ErrorRptEmail", "Email")

        ' This blocks until the form closes. A failure is logged instead of being rethrown to the
        ' caller.
        Try
            ShowDialog()
        Catch ex As Exception
            modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
        End Try

    End Sub

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
        If HelpPage = "" Then
            Const msg As String = "This page allows you to submit an error report to Northwind Apps. " &
                "Submissions are sent using your default web browser. " &
                "If you add your email address I'll be able to reply with assistance."
            MsgBox(msg)
        Else
            Dim cHelp As New clsHelp
            cHelp.ShowHelp(HelpPage)
        End If
    End Sub

    Private Sub cmdSubmit_Click(sender As Object, e As EventArgs) Handles cmdSubmit.Click
        Dim URL As String
        Const msg As String = "You haven't supplied a valid email address. It's not essential, but it means I can't contact you to assist with this problem. Do you want to proceed anyway?"

        ' AndAlso asks only when the text has no "@". Cancel leaves before anything is saved or
        ' sent.
        If InStr(txtEmail.Text, "@") = 0 AndAlso
            MsgBox(msg, MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
            Exit Sub
        End If

        modGlobals.cSettings.sSet("ErrorRptUsername", txtName.Text)
        modGlobals.cSettings.sSet("ErrorRptEmail", txtEmail.Text)
        ' Settings are saved before posting, so they persist even if the submission fails.
        My.Settings.Save()

        Try
            URL = "https://www.bugreports.example/BugReport2.php"

            Dim PostData As New StringBuilder
            PostData.Append("Token=YOUR_TOKEN")
            PostData.Append("&App=" & LibLorbetoWin.App.App.Title)
            PostData.Append("&Ver=" & LibLorbetoWin.App.App.Version())
            PostData.Append("&OS=" & cOSInfo.fOSName())
            PostData.Append("&Email=" & Web.HttpUtility.UrlEncode(txtEmail.Text))
            PostData.Append("&Name=" & Web.HttpUtility.UrlEncode(txtName.Text))
            Dim message As String
            If Dirty Then
                message = txtUserMessage.Text
                message = Replace(message, vbCrLf, vbLf)
                PostData.Append("&Cmt=" & Web.HttpUtility.UrlEncode(message))
            End If
            PostData.Append("&Err=" & Web.HttpUtility.UrlEncode(txtError.Text))

            Try
                modGlobals.cLog.WriteActionsToLog()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            Dim strData As String
            ' The log is joined with LF line endings and only its last 250000 characters are kept,
            ' so the newest entries survive. For example, a 300000-character log is cut to start
            ' at index 50000.
            strData = vbCrLf & txtLog.Text
            strData = Replace(strData, vbCrLf, vbLf)
            If strData.Length > 250000 Then strData = strData.Substring(strData.Length - 250000)
            PostData.Append("&Log=" & Web.HttpUtility.UrlEncode(strData))

            ' SubmitPOST reports success as a Boolean, and any exception in this block is logged.
            If cHttp.SubmitPOST(URL, PostData.ToString) Then
                MsgBox("Error report submitted.")
            Else
                MsgBox("Unable to submit error report.")
            End If

        Catch ex As Exception
            modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
        End Try

    End Sub

    Private Sub txtUserMessage_TextChanged(sender As Object, e As EventArgs) Handles txtUserMessage.TextChanged
        Dirty = True
    End Sub

End Class
