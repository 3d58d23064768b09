Imports LibYW7
Imports Xunit

Public Class FrmListRecordsTests

    ''' <summary>The record list's right-click menu opens on the list, and on an empty list its Opening handler leaves only Paste on.</summary>
    <Fact>
    Public Sub ListOpensItsContextMenu()
        Dim P As clsProject = ProjectTests.SmallProject(ProjectTests.NewFolder())
        Using L As New yWriter7.frmListRecords(P, eRecord.Items)
            L.Show()
            L.SJL.ContextMenuStrip.Show(L.SJL, New Point(5, 5))
            Assert.Equal({False, False, True}, {L.SortToolStripMenuItem.Enabled, L.ctxCopy.Enabled, L.ctxPaste.Enabled})
            L.ContextMenuStrip1.Close()
        End Using
    End Sub

End Class
