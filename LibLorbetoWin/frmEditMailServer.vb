Imports LibLorbeto.TaldeFen

Public Class frmEditMailServer

    ''' <summary>
    ''' Holds the very object passed to DataToForm, so pressing OK writes the edits straight into
    ''' the caller's server, not into a copy.
    ''' </summary>
    Dim cServer As clsServer

    ''' <summary>
    ''' Set True by Cancel or by the user closing the window without OK, and set False only by OK;
    ''' callers check it after the dialog returns.
    ''' </summary>
    Public Cancelled As Boolean


    ''' <summary>
    ''' Needs to run before the dialog is shown, because cmdOk_Click writes through cServer. POP3
    ''' picks which fields are visible and which default port is used.
    ''' </summary>
    Public Sub DataToForm(ByRef ServerToEdit As clsServer,
                          POP3 As Boolean)
        cServer = ServerToEdit


        If POP3 = True Then
            chkDeleteOnRetrieve.Visible = True
            chkAuth.Visible = False
            panelAuth.Visible = True
        Else
            chkDeleteOnRetrieve.Visible = False
            chkAuth.Visible = True
        End If

        ' A port of 0 counts as unset and gets the protocol default: 110 for POP3, 25 otherwise.
        ' It is stored on the server object itself, so it remains even if the dialog is cancelled.
        If cServer.Port = 0 Then
            If POP3 Then
                cServer.Port = 110
            Else
                cServer.Port = 25
            End If
        End If

        txtAddress.Text = cServer.Address
        chkAuth.Checked = cServer.AuthorisationRqd
        txtPassword.Text = cServer.Password
        txtPort.Text = cServer.Port
        chkSSL.Checked = cServer.SSLRqd
        txtTitle.Text = cServer.Title
        txtUsername.Text = cServer.Username
        chkDeleteOnRetrieve.Checked = cServer.DeleteOnRetrieve
        chkStopAtLast.Checked = cServer.StopAtLast

    End Sub

    Private Sub chkAuth_CheckedChanged(sender As Object, e As EventArgs) Handles chkAuth.CheckedChanged
        panelAuth.Visible = chkAuth.Checked
    End Sub

    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        ' A port that is not a number is refused before anything is stored, and the dialog stays
        ' open.
        If Not IsNumeric(txtPort.Text) Then
            MsgBox("Please enter a numeric value for the port.")
            Exit Sub
        End If
        cServer.Address = txtAddress.Text
        cServer.AuthorisationRqd = chkAuth.Checked
        cServer.Password = txtPassword.Text
        cServer.Port = txtPort.Text
        cServer.SSLRqd = chkSSL.Checked
        cServer.Title = txtTitle.Text
        cServer.Username = txtUsername.Text
        cServer.DeleteOnRetrieve = chkDeleteOnRetrieve.Checked
        cServer.StopAtLast = chkStopAtLast.Checked

        Cancelled = False
        ' Ends the dialog through DialogResult (under Mono, Hide left the other windows disabled); the
        ' form stays undisposed, so the caller can still read Cancelled.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Cancelled = True
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmEditServer_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closing from the title bar counts as a cancel. A close caused by OK's DialogResult
        ' leaves Cancelled False.
        If e.CloseReason = CloseReason.UserClosing AndAlso DialogResult <> DialogResult.OK Then
            Cancelled = True
        End If
    End Sub

    Private Sub frmEditServer_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
