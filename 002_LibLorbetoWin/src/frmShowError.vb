' Shows a modal error report dialog where the user can add a name, email and comment, then posts
' the report and the current log to a web endpoint. ShowError turns two known messages into plain
' message boxes, fills the error and log boxes, restores the saved name and email, and shows the
' form. The Dirty flag is cleared in ShowError and set by typing in the comment box. It decides
' whether cmdSubmit_Click adds the comment to the URL-encoded form body it posts through the
' shared clsHttp instance.
Imports System.Reflection
Imports System.Text
Imports System.Web
Imports LibLorbetoWin.Globals

Public Class frmShowError
    ''' <summary>
    ''' True only after the comment box changes since the last reset; MakeClean and ShowError both
    ''' clear it.
    ''' </summary>
    Private Dirty As Boolean
    ''' <summary>
    ''' Set by ShowError; left empty, cmdHelp shows a built-in description instead of a help page.
    ''' </summary>
    Private HelpPage As String = ""
    Private cHttp As New clsHttp
    Public Sub MakeClean()
        Dirty = False
    End Sub

    Private Sub frmShowError_Load(sender As Object, e As EventArgs) Handles Me.Load
        cLang.TranslateForm(Me)
    End Sub

    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        Me.Hide()
    End Sub

    Public Sub ShowError(ByVal ErrorMessage As String, ByVal Method As MethodBase,
                         ByVal HelpIndex As String)

        ' Matching messages return before the dialog opens, so no report can be submitted for
        ' them.
        If ErrorMessage.Contains("\My Dropbox\") Then
            MsgBox("Reading and writing directly to dropbox is not recommended. I suggest using a local data folder and " &
                   "syncing it to/from Dropbox using yCopy2")
            Exit Sub
        End If

        If ErrorMessage.Contains("Decompress failed on chunk") Then
            MsgBox("Encrypted ebooks are not supported, and this file appears to be encrypted")
            Exit Sub
        End If


        HelpPage = HelpIndex
        Dim Output As String = ""

        ' Method and its DeclaringType are both dereferenced, so neither may be Nothing.
        Me.txtError.Text = ErrorMessage & " in " & Method.Name & " of " & Method.DeclaringType.Name

        Dirty = False
        Me.txtLog.Text = "No log file"
        ' Pending actions are flushed first so the file read back holds the latest entries; a
        ' flush failure is shown, but the file is still loaded.
        If cFile.FileExists(cLog.CurrentLogFilename) Then
            Try
                cLog.WriteActionsToLog()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            cFile.LoadTextFile(cLog.CurrentLogFilename, Output, False)
            Me.txtLog.Text = Output
        End If

        Me.txtName.Text = cSettings.sGet("ErrorRptUsername", "Name")
        Me.txtEmail.Text = cSettings.sGet("ErrorRptEmail", "Email")

        ' Blocks until cmdExit hides the form; a failure is logged, not rethrown.
        Try
            Me.ShowDialog()
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click

        If HelpPage = "" Then
            MsgBox("This page allows you to submit an error report to Lorbeto Software. Submissions are sent using " &
                   "your default web browser. If you add your email address I'll be able to reply with assistance.")
        Else
            Dim cHelp As New clsHelp
            cHelp.ShowHelp(HelpPage)
        End If
    End Sub

    Private Sub cmdSubmit_Click(sender As Object, e As EventArgs) Handles cmdSubmit.Click
        Dim Log As String
        Dim Result As Boolean
        Dim MailReply As String

        ' Only looks for an "@"; cancelling returns before the settings are saved or anything is
        ' sent.
        If InStr(txtEmail.Text, "@") = 0 Then
            Dim Result1 = MsgBox("You haven't supplied a valid email address. It's not essential, but it means I can't " &
                                "contact you to assist with this problem. Do you want to proceed anyway?",
                                MsgBoxStyle.OkCancel)
            If Result1 = MsgBoxResult.Cancel Then Exit Sub
        End If

        ' Saved before posting so the next report is prefilled, even if the post later fails.
        cSettings.sSet("ErrorRptUsername", txtName.Text)
        cSettings.sSet("ErrorRptEmail", txtEmail.Text)
        My.Settings.Save()
        Try
            Dim RequestString As String = "http://bugreports.example/BugReport2.php"

            Dim Message As New StringBuilder
            Message.Append("Token=YOUR_APP_TOKEN")
            ' Title, version and OS name are appended without URL encoding, unlike the user
            ' fields.
            Message.Append("&App=" & App.App.Title)
            Message.Append("&Ver=" & App.App.Version())
            Message.Append("&OS=" & cOSInfo.fOSName())
            Message.Append("&Email=" & HttpUtility.UrlEncode(txtEmail.Text))
            Message.Append("&Name=" & HttpUtility.UrlEncode(txtName.Text))

            If Dirty Then
                MailReply = txtUserMessage.Text
                MailReply = Replace(MailReply, vbCrLf, vbLf)
                Message.Append("&Cmt=" & HttpUtility.UrlEncode(MailReply))
            End If

            Message.Append("&Err=" & HttpUtility.UrlEncode(Me.txtError.Text))

            Try
                cLog.WriteActionsToLog()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            ' The log comes from txtLog as loaded in ShowError, not reread from disk. Only the
            ' last 250000 characters are kept, so a 300000-character log loses its first 50000.
            Log = vbCrLf & txtLog.Text
            Log = Replace(Log, vbCrLf, vbLf)
            If Log.Length > 250000 Then
                Log = Log.Substring(Log.Length - 250000)
            End If
            Message.Append("&Log=" & HttpUtility.UrlEncode(Log))

            ' The Boolean result picks which message the user sees.
            Result = cHttp.SubmitPOST(RequestString, Message.ToString)

            If Result Then
                MsgBox("Error report submitted.")
            Else
                MsgBox("Unable to submit error report.")
            End If

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub txtUserMessage_TextChanged(sender As Object, e As EventArgs) Handles txtUserMessage.TextChanged
        ' Any text change sets the flag, including one made from code.
        Dirty = True
    End Sub
End Class
