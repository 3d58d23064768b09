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

    ' Configure FTP Sites, File > Edit Selected on a site, then the site dialog closed without
    ' Save: the site is still there.
    <Fact>
    Public Sub EditSiteClosedWithoutSaving_KeepsTheSite()
        Dim Uploader As New clsMain(NetServer.TempFolder())
        cSites.AddSite(New clsSite With {.Name = "Work", .Address = "127.0.0.1"})
        Dim Edited As Boolean = False
        Using T As New Timer With {.Interval = 200}
            AddHandler T.Tick,
                Sub()
                    Dim Dlg As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(D) D.Modal)
                    If Dlg Is Nothing Then Return
                    If Dlg.Name <> "frmMain" OrElse Edited Then
                        Dlg.Close()
                    Else
                        Edited = True
                        CType(Dlg.Controls.Find("ListView1", True)(0), ListView).Items(0).Focused = True
                        Dim File = CType(CType(Dlg.Controls.Find("MenuStrip1", True)(0), MenuStrip).Items("FileToolStripMenuItem"), ToolStripMenuItem)
                        Dlg.BeginInvoke(Sub() File.DropDownItems("EditSelectedToolStripMenuItem").PerformClick())
                    End If
                End Sub
            T.Start()
            Uploader.ShowMainForm()
        End Using
        Assert.Equal("Work", cSites.SiteByName("Work").Name)
    End Sub
End Class
