''' <summary>
''' A password prompt that the caller reads after the form hides itself: the typed Password, a
''' Cancelled flag and a Remember flag. Each constructor puts the given title in the prompt label
''' and shows or hides the remember checkbox, and the second can also show a confirmation field. OK
''' checks that the two entries match, records the flags through PasswordEntered and hides the form.
''' Cancel, or the user closing the window, clears the text and sets Cancelled. Because the buttons
''' hide rather than close the form, its fields and controls stay readable afterwards.
''' </summary>
Public Class frmPassword

    Public Cancelled As Boolean
    Public Remember As Boolean
    ''' <summary>
    ''' When True, OK accepts the entry only if the password box and the confirmation box hold the
    ''' same text.
    ''' </summary>
    Private RequireConfirmation As Boolean


    Public Sub New(ByVal AllowRemember As Boolean, ByVal WindowTitle As String)

        ' This call is required by the designer.
        InitializeComponent()

        'Window parameters 
        lblPrompt.Text = WindowTitle

        If AllowRemember = True Then
            chkRemember.Visible = True
        Else
            chkRemember.Visible = False
        End If

        ' Add any initialization after the InitializeComponent() call.
        RequireConfirmation = False

    End Sub


    ''' <summary>
    ''' Only here are the confirmation label and box made visible; when ConfirmPassword is False
    ''' they keep their designer visibility.
    ''' </summary>
    Public Sub New(ByVal AllowRemember As Boolean, ByVal WindowTitle As String, ConfirmPassword As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        'Window parameters 
        lblPrompt.Text = WindowTitle

        If AllowRemember = True Then
            chkRemember.Visible = True
        Else
            chkRemember.Visible = False
        End If

        If ConfirmPassword = True Then
            lblConfirmPwd.Visible = True
            txtConfirmPwd.Visible = True
            RequireConfirmation = True
        Else
            RequireConfirmation = False
        End If

        ' Add any initialization after the InitializeComponent() call.

    End Sub


    Public ReadOnly Property Password As String
        Get
            ' After a cancel this returns an empty string, because PasswordCancelled clears the
            ' box.
            Password = txtPW.Text
        End Get
    End Property

    Private Sub frmPassword_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Only a user close, such as the title-bar button, counts as a cancel; the OK and Cancel
        ' buttons hide the form, so they do not raise this event.
        If e.CloseReason = CloseReason.UserClosing Then PasswordCancelled()
    End Sub

    Private Sub PasswordEntered()

        Cancelled = False

        If Me.chkRemember.Checked = True Then
            Remember = True
        Else
            Remember = False
        End If

    End Sub

    Private Sub PasswordCancelled()
        txtPW.Text = ""

        Cancelled = True
        Remember = False

    End Sub

    Private Sub cmbOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Try

            If RequireConfirmation = True Then
                ' This is an exact string comparison, so "abc" and "abc " do not match; on a
                ' mismatch the form stays up with focus back on the first box.
                If txtPW.Text <> txtConfirmPwd.Text Then
                    MsgBox("The passwords do not match. Please try again.")
                    txtPW.Focus()
                    Exit Sub
                End If
            End If

            PasswordEntered()
            Me.Hide()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmbCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        PasswordCancelled()
        Me.Hide()
    End Sub

    Private Sub frmPassword_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

    Private Sub lblPrompt_Click(sender As Object, e As EventArgs) Handles lblPrompt.Click

    End Sub
End Class
