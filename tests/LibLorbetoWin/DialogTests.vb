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

    ' Help > About, Links tab: both links are drawn (under Mono a tall docked, middle-aligned link
    ' label drew its link outside itself).
    <Fact>
    Public Sub AboutBox_LinksTabDrawsItsLinks()
        Using A As New frmAbout
            A.Show()
            CType(A.Controls.Find("TabControl1", True)(0), TabControl).SelectedIndex = 1
            Application.DoEvents()
            For Each Name As String In {"LinkLabel1", "LinkLabel2"}
                Dim L = CType(A.Controls.Find(Name, True)(0), LinkLabel)
                Using Shot As New Drawing.Bitmap(L.Width, L.Height)
                    L.DrawToBitmap(Shot, New Drawing.Rectangle(Drawing.Point.Empty, L.Size))
                    Assert.True(Enumerable.Range(0, L.Width * L.Height).Any(Function(I) Shot.GetPixel(I Mod L.Width, I \ L.Width).ToArgb = L.LinkColor.ToArgb), Name)
                End Using
            Next
        End Using
    End Sub

    ' Find and Replace with "Case sensitive" ticked: replacing "cat" with "Cat" goes ahead, not
    ' refused as a replace held in its own find text.
    <Fact>
    Public Sub FindDialog_CaseSensitiveReplaceOfTheCapitalIsAllowed()
        Using F As New frmFind, Closer As Timer = MainWindow.AnswerDialogs()
            Dim Replaced As Boolean = False
            AddHandler F.ReplaceEvent, Sub(Options) Replaced = True
            F.Show()
            CType(F.Controls.Find("chkCaseSensitive", True)(0), CheckBox).Checked = True
            F.Controls.Find("cmbFind", True)(0).Text = "cat"
            F.Controls.Find("cmbReplace", True)(0).Text = "Cat"
            CType(F.Controls.Find("cmdReplace", True)(0), Button).PerformClick()
            Assert.True(Replaced)
        End Using
    End Sub
End Class
