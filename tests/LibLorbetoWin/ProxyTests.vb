Imports LibLorbetoWin
Imports Xunit

Public Class ProxyTests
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
End Class
