Imports System.IO
Imports LibLorbeto
Imports LibLorbeto.Updater
Imports Xunit

Public Class NetUpdateTests
    ''' <summary>
    ''' Writes three proxy settings into the shared global settings object: type 2, the loopback
    ''' server, and the given port as a string. Each caller resets only ProxyType to 1 in its
    ''' Finally block, so the server and port values stay behind for later tests.
    ''' </summary>
    Private Shared Sub UseProxy(Port As Integer)
        Globals.modGlobals.cSettings.sSet("ProxyType", 2)
        Globals.modGlobals.cSettings.sSet("ProxyServer", "127.0.0.1")
        Globals.modGlobals.cSettings.sSet("ProxyPort", Port.ToString)
    End Sub

    ' The update check reads the version file through the proxy set in the proxy dialog.
    <Fact>
    Public Sub NewVersionAvailable_ThroughProxySetting()
        ' The command line carries a {port} placeholder. The test then reads Server.Port to point
        ' the proxy at the stub. Using stops the stub only after the Finally block has reset the
        ' proxy type.
        Using Server As New NetServer(Path.Combine(NetServer.StubsFolder(), "update_server.py") & " {port}")
            UseProxy(Server.Port)
            Try
                Dim Updater As New clsUpdater
                Dim Www As New clsWww
                ' The version link is kept so the expected download URL can be built from it by
                ' swapping the file name Prog_current.txt for ProgUpd.exe.
                Dim VersionLink As String = Www.GenVersionLink("Prog", False)
                Assert.True(Updater.NewVersionAvailable(True, VersionLink, Www.GenDetailsLink("Prog", False), "ProgUpd.exe", NetServer.TempFolder(), "7.0.0.0", "Prog"))
                Assert.Equal("7.1.0.0", Updater.NewVersion)
                Assert.Equal(VersionLink.Replace("Prog_current.txt", "ProgUpd.exe"), Updater.DownloadURL)
                Assert.False(Updater.NewVersionAvailable(True, VersionLink, "", "ProgUpd.exe", "", "7.10.0.0", "Prog"))
                Assert.StartsWith("Version 7.1.0.0", Updater.ReadVersionInfo(Www.GenDetailsLink("Prog", False)))
            Finally
                Globals.modGlobals.cSettings.sSet("ProxyType", 1)
            End Try
        End Using
    End Sub

    ' The Gutenberg catalogue form downloads books in the background and finishes on SKTCLOSED.
    <Fact>
    Public Sub DownloadFileAsync_ThroughProxySetting_EndsWithSKTCLOSED()
        Using Server As New NetServer(Path.Combine(NetServer.StubsFolder(), "update_server.py") & " {port}")
            UseProxy(Server.Port)
            Try
                Dim Inet As New clsInternet
                ' The handler may run on another thread. State starts as SKTERR, so a missing or
                ' wrong event cannot pass as SKTCLOSED, and the 20-second wait bounds the test.
                Dim Ended As New Threading.ManualResetEvent(False)
                Dim State As InternetState = InternetState.SKTERR
                AddHandler Inet.Progress, Sub(Message, S)
                                              State = S
                                              Ended.Set()
                                          End Sub
                Dim Saved As String = Path.Combine(NetServer.TempFolder(), "book.txt")
                ' The call returns before the download finishes, which is why the test waits on
                ' the event instead of reading the file at once.
                Inet.DownloadFileAsync(New clsWww().GenDetailsLink("Prog", False), Saved)
                Assert.True(Ended.WaitOne(20000))
                Assert.Equal(InternetState.SKTCLOSED, State)
                Assert.StartsWith("Version 7.1.0.0", File.ReadAllText(Saved))
            Finally
                Globals.modGlobals.cSettings.sSet("ProxyType", 1)
            End Try
        End Using
    End Sub

    ' With no connection the check says so at once instead of hanging; the updater form reports it.
    <Fact>
    Public Sub NewVersionAvailable_NoConnection_SaysSo()
        ' No server is started on this free port, so the proxy connection itself fails.
        UseProxy(NetServer.FreePort())
        Try
            Dim Updater As New clsUpdater
            Dim Said As String = ""
            ' Only error statuses are kept, and each error overwrites the last one.
            AddHandler Updater.ShowOnStatus, Sub(Message, IsError) If IsError Then Said = Message
            Dim Watch As Stopwatch = Stopwatch.StartNew()
            ' Here the check throws instead of returning False, but it still raises the error
            ' status first.
            Assert.ThrowsAny(Of Exception)(Function() Updater.NewVersionAvailable(True, New clsWww().GenVersionLink("Prog", False), "", "ProgUpd.exe", "", "7.0.0.0", "Prog"))
            Assert.StartsWith("Unable to check for a new version", Said)
            Assert.True(Watch.Elapsed.TotalSeconds < 20)
            ' Unlike NewVersionAvailable, ReadVersionInfo does not throw. It returns a message
            ' beginning "Unable to read".
            Assert.StartsWith("Unable to read", Updater.ReadVersionInfo(New clsWww().GenDetailsLink("Prog", False)))
        Finally
            Globals.modGlobals.cSettings.sSet("ProxyType", 1)
        End Try
    End Sub
End Class
