' Asks the user for a password in a modal dialog. clsPassword builds frmPassword with the prompt
' and a default password, shows it, and after it closes reads Cancelled, Remember and the text
' box. The form sets those fields itself. OK, after an optional match check against the
' confirmation box, clears Cancelled and copies the checkbox. Cancel, or closing the window,
' blanks the password and sets Cancelled.
Imports LibLorbetoWin.Globals.modGlobals

Public Class clsPassword
    ''' <summary>
    ''' Same as the five-argument overload, with the Remember checkbox shown.
    ''' </summary>
    Public Function GetPassword(DefaultPW As String, Prompt As String, ByRef Remember As Boolean, ByRef Cancelled As Boolean) As String
        GetPassword = GetPassword(DefaultPW, Prompt, True, Remember, Cancelled)
        Exit Function
    End Function
    Public Function GetPassword(DefaultPW As String, Prompt As String, AllowRemember As Boolean, ByRef Remember As Boolean, ByRef Cancelled As Boolean) As String
        ' Returns empty when cancelled or when anything throws; on an early exception Remember and
        ' Cancelled keep the caller's values.
        GetPassword = ""
        Try
            ' Uses the two-argument constructor, so no confirmation box is shown or checked.
            Using cPassword As frmPassword = New frmPassword(AllowRemember, Prompt)
                cPassword.lblPrompt.Text = Prompt
                cPassword.txtPW.Text = DefaultPW
                ' OK and Cancel end the dialog through DialogResult. The form is disposed only at
                ' End Using, so txtPW and the flags are readable below.
                cPassword.ShowDialog()

                Cancelled = cPassword.Cancelled
                If Not Cancelled Then
                    GetPassword = cPassword.txtPW.Text
                    ' Remember is only written on success, so a cancel leaves the caller's value
                    ' unchanged.
                    Remember = cPassword.Remember
                End If
            End Using

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Function
End Class

Public Class frmPassword
    Public Cancelled As Boolean
    Public Remember As Boolean
    ''' <summary>
    ''' When True, OK is accepted only if txtPW and txtConfirmPwd hold the same text.
    ''' </summary>
    Private RequireConfirmation As Boolean

    Public Sub New(AllowRemember As Boolean, WindowTitle As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.lblPrompt.Text = WindowTitle
        If AllowRemember Then
            Me.chkRemember.Visible = True
        Else
            Me.chkRemember.Visible = False
        End If
        Me.RequireConfirmation = False
    End Sub

    ''' <summary>
    ''' Can also show the second password box, which must match before OK closes the dialog.
    ''' </summary>
    Public Sub New(AllowRemember As Boolean, WindowTitle As String, ConfirmPassword As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.lblPrompt.Text = WindowTitle
        If AllowRemember Then
            Me.chkRemember.Visible = True
        Else
            Me.chkRemember.Visible = False
        End If
        If ConfirmPassword Then
            Me.lblConfirmPwd.Visible = True
            Me.txtConfirmPwd.Visible = True
            Me.RequireConfirmation = True
        Else
            Me.RequireConfirmation = False
        End If
    End Sub
    Public ReadOnly Property Password As String
        Get
            Password = txtPW.Text
        End Get
    End Property

    Private Sub frmPassword_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Only a user close that did not come through OK counts as a cancel; cmdOK sets
        ' DialogResult to OK before the form closes, so that close keeps the password.
        If e.CloseReason = CloseReason.UserClosing AndAlso DialogResult <> DialogResult.OK Then
            PasswordCancelled()
        End If
    End Sub

    Private Sub PasswordEntered()
        Cancelled = False
        If chkRemember.Checked Then
            Remember = True
        Else
            Remember = False
        End If
    End Sub

    Private Sub PasswordCancelled()
        ' Clears the text so the Password property is empty after a cancel.
        txtPW.Text = ""
        Cancelled = True
        Remember = False
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Try
            ' On a mismatch the dialog stays open, with focus back on the first box.
            If Me.RequireConfirmation AndAlso (txtPW.Text <> txtConfirmPwd.Text) Then
                MsgBox("The passwords do not match. Please try again.")
                txtPW.Focus()
                Exit Sub
            End If
            PasswordEntered()
            ' DialogResult, not Hide: under Mono, Hide left the other windows disabled.
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        PasswordCancelled()
        ' Hiding the form ends ShowDialog in GetPassword, which then sees Cancelled as True.
        Me.Hide()
    End Sub

    Private Sub frmPassword_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub lblPrompt_Click(sender As Object, e As EventArgs) Handles lblPrompt.Click

    End Sub
End Class
