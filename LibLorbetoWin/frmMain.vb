' Shows the upload sites held in the shared cSites collection in a ListView, and lets the user
' add, edit and delete them through frmSite dialogs. Every change goes to cSites first, and
' FillSites then rebuilds the list from it. Editing takes the site out of cSites while the dialog
' is open and puts it back only on cancel. Quit hides the form with an OK result instead of
' closing it.
Option Strict On
Option Explicit On
Imports LibLorbetoWin.FTPUpload
Imports LibLorbetoWin.Globals

Friend Class frmMain

    Private Sub frmMain_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        FillSites()
    End Sub

    Private Sub FillSites()
        ' Layout is suspended so the list is not redrawn once for every added row.
        ListView1.SuspendLayout()
        ListView1.Items.Clear()
        Dim S As clsSite
        ' Site indices run from 1 through SiteCount, so when there are no sites the list is left
        ' empty.
        For i As Integer = 1 To cSites.SiteCount
            S = cSites.SiteByIndex(i)
            With ListView1.Items.Add(S.Name)
                .SubItems.Add(S.Address)
                .SubItems.Add(S.Login)
                .SubItems.Add(S.DefaultDest)
                .SubItems.Add(CStr(S.UseSSL))
            End With
        Next
        ListView1.ResumeLayout()
        cDelay.DoEvents()
    End Sub

    Private Sub AddSiteToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AddSiteToolStripMenuItem.Click
        Dim dlg As New frmSite

        If dlg.ShowDialog = DialogResult.OK Then
            FillSites()
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub OpenDataFolderToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles tsmOpenDataFolder.Click
        cFile.RunFile(DATAPATH)
    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub

    Private Sub QuitToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles QuitToolStripMenuItem.Click
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub ViewLogToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles tsmViewLog.Click
        Try
            ' Pending actions are flushed to the log file before it is opened, and on failure the
            ' message is shown but the file is opened anyway.
            cLog.WriteActionsToLog()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        cFile.RunFile(cLog.CurrentLogFilename)
    End Sub

    Private Sub EditSelectedToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditSelectedToolStripMenuItem.Click
        If ListView1.FocusedItem Is Nothing Then Exit Sub
        Dim S As String = ListView1.FocusedItem.Text
        Dim F As FTPUpload.clsSite = cSites.SiteByName(S)
        ' The site is put back only on cancel, so after OK cSites holds whatever the dialog
        ' stored.
        cSites.RemoveSite(F)
        Dim dlg As New frmSite
        dlg.Fill(F)
        If dlg.ShowDialog = DialogResult.OK Then
            FillSites()
        Else
            cSites.AddSite(F)
        End If
    End Sub

    Private Sub FileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FileToolStripMenuItem.Click

    End Sub

    Private Sub FileToolStripMenuItem_DropDownOpening(sender As Object, e As EventArgs) Handles FileToolStripMenuItem.DropDownOpening
        ' This matches the FocusedItem check in the edit handler, so Edit is offered only when
        ' that handler can act.
        If ListView1.FocusedItem Is Nothing Then
            EditSelectedToolStripMenuItem.Enabled = False
        Else
            EditSelectedToolStripMenuItem.Enabled = True
        End If
    End Sub

    Private Sub DeleteSelectedToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteSelectedToolStripMenuItem.Click
        If MsgBox("Delete all the selected sites?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        ' Every selected item is deleted by its name, not just the focused one.
        For Each I As ListViewItem In ListView1.SelectedItems
            Dim S As String = I.Text
            cSites.RemoveSite(S)
        Next
        FillSites()
    End Sub

    Private Sub frmMain_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

    End Sub
End Class
