' Lets the user choose a direct connection, the system proxy, or a named proxy server with
' credentials, all kept in cSettings. On load the form font is applied and SettingsToForm copies
' the stored values onto the controls, decrypting the username and password. OK checks that both
' password boxes match, then encrypts and saves the credentials along with server, port and proxy
' type; Cancel closes without saving.
Imports LibLorbeto.LibLorbeto.clsSettings
Imports LibLorbetoWin.Globals
Imports LibLorbeto.LibLorbeto.clsEncryption.clsEncryption
Imports LibLorbeto.LibLorbeto.clsEncryption.clsDecryption

Public Class frmProxy

    ''' <summary>
    ''' These three codes are the values ProxyType holds in settings, so loading and saving must
    ''' agree on them.
    ''' </summary>
    Private Const icUseDefault As Integer = 0
    Private Const icDirect As Integer = 1
    Private Const icNamedProxy As Integer = 2

    Private Sub frmProxy_Load(sender As Object, e As EventArgs) Handles Me.Load
        cFormFont.SetFormFont(Me, cUIFont.UIFont)
        Call SettingsToForm()
    End Sub

    Private Sub SettingsToForm()
        ' read all proxy settings and put them on the form.

        Try

            ' A missing ProxyType falls back to direct; a stored value other than 0, 1 or 2
            ' matches no Case, so no option is set here.
            Select Case CInt(cSettings.sGet("ProxyType", icDirect))
                Case icDirect
                    optNoProxy.Checked = True
                Case icUseDefault
                    optSysProxy.Checked = True
                Case icNamedProxy
                    optManualProxy.Checked = True
            End Select

            txtPort.Text = cSettings.sGet("ProxyPort", "")
            txtServer.Text = cSettings.sGet("ProxyServer", "")
            ' Credentials are stored as EncryptThenWrap output, so they are read back with the
            ' matching DecryptWithUnwrap.
            txtUsername.Text = cDecrypt.DecryptWithUnwrap(cSettings.sGet("ProxyUsername", ""))
            txtPassword.Text = cDecrypt.DecryptWithUnwrap(cSettings.sGet("ProxyPassword", ""))
            ' password and confirm are obviously the same
            txtPasswordConfirm.Text = cDecrypt.DecryptWithUnwrap(cSettings.sGet("ProxyPassword", ""))

        Catch ex As Exception
            Throw ex

        End Try

    End Sub

    Private Sub optManualProxy_CheckedChanged(sender As Object, e As EventArgs) Handles optManualProxy.CheckedChanged

        ' GroupBox1 is shown only while the named proxy option is checked.
        If optManualProxy.Checked Then
            GroupBox1.Visible = True
        Else
            GroupBox1.Visible = False
        End If

    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click

        ' On a mismatch nothing is saved and the form stays open.
        If txtPassword.Text <> txtPasswordConfirm.Text Then
            MsgBox("Your passwords don't match. Please retype them.")
            Exit Sub
        End If

        cSettings.sSet("ProxyServer", txtServer.Text)
        cSettings.sSet("ProxyPort", txtPort.Text)
        cSettings.sSet("ProxyUsername", cEncrypt.EncryptThenWrap(txtUsername.Text))
        cSettings.sSet("ProxyPassword", cEncrypt.EncryptThenWrap(txtPassword.Text))

        ' If neither the system proxy nor the named proxy is checked, the type is saved as direct.
        If optSysProxy.Checked Then
            cSettings.sSet("ProxyType", icUseDefault)
        ElseIf optManualProxy.Checked Then
            cSettings.sSet("ProxyType", icNamedProxy)
        Else
            cSettings.sSet("ProxyType", icDirect)
        End If

        ' Close, not Hide: under Mono a dialog ended by Hide leaves the other windows disabled.
        Me.Close()


    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub


End Class
