' Lists the configured upload sites in a ListView and lets the user add, edit or delete them, open
' the data folder or view the log. Every change goes through the shared cSites list, and FillSites
' then rebuilds the view from it. ListView rows are only created in FillSites.
Imports LibLorbetoWin.Globals

Friend Class frmMain
    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FillSites()

    End Sub

    ''' <summary>
    ''' Rows follow collection order by 1-based index, with columns for name, address, login and
    ''' default destination. Layout is suspended while rows are added, so the list is laid out once.
    ''' </summary>
    Private Sub FillSites()
        ListView1.SuspendLayout()
        ListView1.Items.Clear()
        Dim Site As FTPUpload.clsSite
        Dim x As Integer
        For x = 1 To FTPUpload.cSites.SiteCount
            Site = FTPUpload.cSites.SiteByIndex(x)
            With ListView1.Items.Add(Site.Name)
                .SubItems.Add(Site.Address)
                .SubItems.Add(Site.Login)
                .SubItems.Add(Site.DefaultDest)
            End With
        Next
        ListView1.ResumeLayout()
        cDelay.DoEvents()
    End Sub

    Private Sub AddSiteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddSiteToolStripMenuItem.Click
        Dim frm As New frmSite
        If frm.ShowDialog = DialogResult.OK Then
            FillSites()
            DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub OpenDataFolderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles tsmOpenDataFolder.Click
        cFile.RunFile(FTPUpload.DATAPATH)
    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Hides the form instead of closing it, and reports OK to whoever showed it.
    ''' </summary>
    Private Sub QuitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles QuitToolStripMenuItem.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub ViewLogToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles tsmViewLog.Click
        ' A failure to write pending actions is only reported, and the current log file is opened
        ' regardless.
        Try
            cLog.WriteActionsToLog()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        cFile.RunFile(cLog.CurrentLogFilename)
    End Sub

    ''' <summary>
    ''' The site is taken out of cSites before the edit dialog opens, and it is put back unchanged
    ''' if the dialog is cancelled. On OK, the list is only refreshed from cSites.
    ''' </summary>
    Private Sub EditSelectedToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditSelectedToolStripMenuItem.Click
        If ListView1.FocusedItem Is Nothing Then Exit Sub
        Dim Sitename As String = ListView1.FocusedItem.Text
        Dim Site As FTPUpload.clsSite = FTPUpload.cSites.SiteByName(Sitename)
        FTPUpload.cSites.RemoveSite(Site)
        ' now edit it.
        Dim frm As New frmSite
        frm.Fill(Site)
        If frm.ShowDialog = DialogResult.OK Then
            FillSites()
            DialogResult = Windows.Forms.DialogResult.OK
        Else
            FTPUpload.cSites.AddSite(Site)
        End If

    End Sub


    Private Sub FileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FileToolStripMenuItem.Click

    End Sub

    Private Sub FileToolStripMenuItem_DropDownOpening(sender As Object, e As EventArgs) Handles FileToolStripMenuItem.DropDownOpening

        If ListView1.FocusedItem Is Nothing Then
            EditSelectedToolStripMenuItem.Enabled = False
        Else
            EditSelectedToolStripMenuItem.Enabled = True
        End If
    End Sub

    Private Sub DeleteSelectedToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteSelectedToolStripMenuItem.Click
        If MsgBox("Delete all the selected sites?", MsgBoxStyle.YesNo) = vbYes Then
            ' Only the collection changes inside the loop, so iterating SelectedItems is
            ' unaffected, and the view is rebuilt once afterwards.
            For Each li As ListViewItem In ListView1.SelectedItems
                Dim Sitename As String = li.Text
                FTPUpload.cSites.RemoveSite(Sitename)
            Next
            FillSites()
        End If

    End Sub
End Class
