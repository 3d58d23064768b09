Imports LibLorbetoWin.FTPUpload
Imports Xunit

Public Class FtpUploadTests
    ' An upload to a site saved without a password stops before connecting and is reported as
    ' failed, so Tools > Backups > Backup to FTP does not say it was uploaded.
    <Fact>
    Public Sub UploadToSiteWithoutPassword_ReportsFailure()
        Dim Uploader As New clsMain(NetServer.TempFolder())
        cSites.AddSite(New clsSite With {.Name = "Home", .Address = "127.0.0.1", .Login = "writer"})
        Assert.False(Uploader.UploadFile("Home", "", IO.Path.Combine(NetServer.TempFolder(), "backup.zip"), False, True))
    End Sub
End Class
