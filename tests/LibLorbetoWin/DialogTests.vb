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

    ' The mail server set-up with a port that is not a number: Ok is refused with a message, and
    ' the server is left as it was.
    <Fact>
    Public Sub MailServerDialog_PortThatIsNotANumberIsRefused()
        Using M As New frmEditMailServer, Closer As Timer = MainWindow.AnswerDialogs()
            Dim Server As New LibLorbeto.TaldeFen.clsServer With {.Address = "mail.example.org"}
            M.DataToForm(Server, False)
            M.Show()
            M.Controls.Find("txtAddress", True)(0).Text = "smtp.example.org"
            M.Controls.Find("txtPort", True)(0).Text = "abc"
            CType(M.Controls.Find("cmdOK", True)(0), Button).PerformClick()
            Assert.Equal("mail.example.org", Server.Address)
        End Using
    End Sub

    ' Cache settings: a file size of half a megabyte, within the 0.1 to 1 MB its message allows,
    ' is kept on OK, not rounded to 0 and refused.
    <Fact>
    Public Sub CacheSettings_HalfMegabyteFileSizeIsKept()
        Using C As New frmCacheSettings(0.5, 1, False), Closer As Timer = MainWindow.AnswerDialogs()
            C.Show()
            CType(C.Controls.Find("cmdOk", True)(0), Button).PerformClick()
            Assert.Equal(0.5, C.FileSize)
        End Using
    End Sub

    ' Project Gutenberg catalogue, regenerated: a "GUTINDEX-19" or "GUTINDEX-2019" heading gives
    ' the code "19" to the books under it, and the parse goes on to write the catalogue.
    <Fact>
    Public Sub GutenbergCatalogue_HyphenHeadingGivesItsTwoCharacterCode()
        For Each Heading As String In {"GUTINDEX-19", "GUTINDEX-2019"}
            Dim Folder As String = NetServer.TempFolder()
            IO.File.WriteAllLines(IO.Path.Combine(Folder, "GUTINDEX.ALL"), {"<==LISTINGS==>", Heading, "Some Title   weeps10"})
            IO.File.WriteAllLines(IO.Path.Combine(Folder, "GutFiles.txt"), {"/a.txt", "/etext19/weeps10.txt", "/z.txt"})
            Using G As New frmGutenbergCatalog(Folder, "")
                GetType(frmGutenbergCatalog).GetMethod("ParseVer2GutindexAll", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(G, Nothing)
                Dim Catalogue As String = IO.Path.Combine(Folder, "GutIndex2.txt")
                Assert.Contains("</etext19/weeps10.txt>", If(IO.File.Exists(Catalogue), IO.File.ReadAllText(Catalogue), ""))
            End Using
        Next
    End Sub

    ' Project Gutenberg catalogue, the index's Web button: one click asks once, not through a
    ' second handler as well.
    <Fact>
    Public Sub GutenbergCatalogue_IndexWebButtonAsksOnce()
        Dim Asked As Integer = 0
        Using G As New frmGutenbergCatalog(NetServer.TempFolder(), ""), Closer As New Timer With {.Interval = 200}
            AddHandler Closer.Tick, Sub()
                                        Dim Dlg As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(F) F.Modal)
                                        If Dlg IsNot Nothing Then Asked += 1 : Dlg.Close()
                                    End Sub
            Closer.Start()
            G.Show()
            Dim Web = CType(G.Controls.Find("cmdWEBGutIndex", True)(0), Button)
            CType(Web.Parent.Parent.Parent, TabControl).SelectedTab = CType(Web.Parent.Parent, TabPage)
            Web.PerformClick()
        End Using
        Assert.Equal(1, Asked)
    End Sub

    ' Project Gutenberg, Download and Read with a download folder other than the data folder: the
    ' book saved in the download folder is the one handed to the reader.
    <Fact>
    Public Sub GutenbergCatalogue_BookInTheDownloadFolderIsRead()
        Dim Books As String = NetServer.TempFolder()
        Dim Book As String = IO.Path.Combine(Books, "Emma (GUT 158).txt")
        IO.File.WriteAllText(Book, "Emma")
        Using G As New frmGutenbergCatalog(NetServer.TempFolder(), ""), Closer As Timer = MainWindow.AnswerDialogs()
            Dim Flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            GetType(frmGutenbergCatalog).GetField("DL_DownloadPath", Flags).SetValue(G, Books)
            GetType(frmGutenbergCatalog).GetField("ShortFilename", Flags).SetValue(G, "158.txt")
            GetType(frmGutenbergCatalog).GetField("LongFilename", Flags).SetValue(G, "Emma (GUT 158).txt")
            GetType(frmGutenbergCatalog).GetMethod("ReadDownloadedFile", Flags).Invoke(G, Nothing)
            Assert.Equal(Book, G.FileToRead)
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

    ' A date typed as 31/02/2023 is refused ("Invalid Date"), not taken as 3 March.
    <Fact>
    Public Sub DateDialog_31FebruaryIsNotTakenAs3March()
        Dim Typed As Boolean = False
        Using T As New Timer With {.Interval = 200}
            AddHandler T.Tick,
                Sub()
                    Dim Dlg As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(D) D.Modal)
                    If Dlg Is Nothing Then Return
                    If Dlg.Name <> "frmGetDate" Then
                        Dlg.Close()
                    ElseIf Not Typed Then
                        Typed = True
                        Dlg.Controls.Find("txtDay", True)(0).Text = "31"
                        ' Clicked after this tick, so the timer can close the message it brings.
                        Dlg.BeginInvoke(Sub() CType(Dlg.Controls.Find("cmdOK", True)(0), Button).PerformClick())
                    Else
                        CType(Dlg.Controls.Find("cmdCancel", True)(0), Button).PerformClick()
                    End If
                End Sub
            T.Start()
            Assert.NotEqual(New Date(2023, 3, 3), New clsGetDate().GetDate("Date of scene", New Date(2023, 2, 28)))
        End Using
    End Sub
End Class
