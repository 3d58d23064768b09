Imports LibLorbetoWin
Imports Xunit

Public Class DialogTests
    ' The updater's proxy dialog closes on OK and gives the windows behind it back (under Mono a
    ' dialog that only hid itself left them disabled).
    <Fact>
    Public Sub ProxyDialog_OkLeavesTheOtherWindowsEnabled()
        Using Behind As New Form, P As New frmProxy
            Behind.Show()
            AddHandler P.Shown, Sub() CType(P.Controls.Find("cmdOK", True)(0), Button).PerformClick()
            P.ShowDialog()
            Assert.True(Behind.Enabled)
        End Using
    End Sub

    ' The mail server set-up's Ok is not taken for a cancel, and the windows behind come back.
    <Fact>
    Public Sub MailServerDialog_OkIsNotCancelledAndLeavesTheOtherWindowsEnabled()
        Using Behind As New Form, M As New frmEditMailServer
            Behind.Show()
            M.DataToForm(New LibLorbeto.TaldeFen.clsServer, False)
            AddHandler M.Shown, Sub() CType(M.Controls.Find("cmdOK", True)(0), Button).PerformClick()
            M.ShowDialog()
            Assert.False(M.Cancelled)
            Assert.True(Behind.Enabled)
        End Using
    End Sub
End Class
