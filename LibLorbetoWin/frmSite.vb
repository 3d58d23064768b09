' Edits one FTP site: Fill copies an existing site into the controls, and saving builds a new site
' from them, adds it to cSites, writes the list to SITESFILE and closes the dialog with OK.
Imports LibLorbetoWin.FTPUpload

Friend Class frmSite
  Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click

    Dim sSite As New clsSite
    sSite.Name = txtName.Text
    sSite.Address = txtAddress.Text
    sSite.Login = txtLogin.Text
    sSite.Password = txtPassword.Text
    sSite.DefaultDest = txtDefaultDest.Text
    sSite.Port = txtFTPPort.Text
    sSite.UseSSL = chkUseSSL.Checked

    ' Adding before saving makes the new site part of the written file.
    cSites.AddSite(sSite)
    cSites.SaveSites(SITESFILE)
    Me.DialogResult = DialogResult.OK
    ' Hiding a form shown with ShowDialog ends the dialog and returns the DialogResult to the
    ' caller.
    Me.Hide()
    Application.DoEvents()
  End Sub

  Public Sub Fill(cSite As clsSite)
    txtName.Text = cSite.Name
    txtAddress.Text = cSite.Address
    txtLogin.Text = cSite.Login
    txtPassword.Text = cSite.Password
    txtDefaultDest.Text = cSite.DefaultDest
    txtFTPPort.Text = cSite.Port
    chkUseSSL.Checked = cSite.UseSSL
  End Sub

  Private Sub frmSite_Load(sender As Object, e As EventArgs) Handles MyBase.Load

  End Sub
End Class
