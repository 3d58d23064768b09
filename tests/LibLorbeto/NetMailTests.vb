Imports System.IO
Imports LibLorbeto
Imports LibLorbeto.SJMail
Imports Xunit

Public Class NetMailTests
    ' "Backup to e-mail" sends the backup file as an attachment through clsSendMailDotNet.
    <Fact>
    Public Sub SendMail_WithAttachment_ReachesServer()
        ' Each TempFolder call makes its own folder, so the maildir and the backup file are kept
        ' apart.
        Dim MailDir As String = Path.Combine(NetServer.TempFolder(), "maildir")
        Dim Backup As String = Path.Combine(NetServer.TempFolder(), "Novel backup.zip")
        File.WriteAllBytes(Backup, New Byte() {80, 75, 5, 6, 1, 2, 3})
        ' The Mailbox handler of aiosmtpd stores each message it receives as a file in the
        ' maildir's new folder.
        Using Server As New NetServer("-m aiosmtpd -n -l 127.0.0.1:{port} -c aiosmtpd.handlers.Mailbox " & MailDir)
            Dim Attachments As New clsCollection(Of String)
            ' The attachment is given by its full path, with an empty key.
            Attachments.Add(Backup, "", Nothing, Nothing)
            Assert.True(New clsSendMailDotNet().SendMail("127.0.0.1", Server.Port.ToString, False, "", "", "An Author", "author@example.com",
                "An Author", "author@example.com", "Emailed backup", "Autobackup", Attachments))
        End Using
        ' The server is already stopped here. Single also shows that exactly one message arrived;
        ' its body keeps the file name and carries the attachment bytes base64-encoded.
        Dim Mail As String = File.ReadAllText(Directory.GetFiles(Path.Combine(MailDir, "new")).Single)
        Assert.Contains("Subject: Emailed backup", Mail)
        Assert.Contains("Novel backup.zip", Mail)
        Assert.Contains(Convert.ToBase64String(New Byte() {80, 75, 5, 6, 1, 2, 3}), Mail)
    End Sub

    ' Nothing listens on the port: SendMail reports failure instead of throwing.
    <Fact>
    Public Sub SendMail_NoServer_ReturnsFalse()
        ' The port from FreePort was released again, so nothing answers there and the connection
        ' fails.
        Assert.False(New clsSendMailDotNet().SendMail("127.0.0.1", NetServer.FreePort().ToString, False, "", "", "A", "a@example.com",
            "A", "a@example.com", "S", "B", New clsCollection(Of String)))
    End Sub

    ' "Configure SMTP server" stores the server in MailServers.xml; the next start loads it.
    <Fact>
    Public Sub Accounts_SaveAndLoad_KeepsServerAndHidesPassword()
        Dim DataPath As String = NetServer.TempFolder()
        ' The store keeps its servers in MailServers.xml inside the given folder. Loading from a
        ' folder without that file still lets a server be added and saved.
        Dim Store As New clsAccounts(DataPath)
        Store.LoadAccounts()
        Store.AddReplace(New clsServer With {.Title = "Home", .Address = "127.0.0.1", .Port = 2525, .Username = "me", .Password = "pa55word", .SSLRqd = True})
        Store.SaveServers()
        ' The password is not written in plain text, yet a second store reads it back unchanged.
        Assert.DoesNotContain("pa55word", File.ReadAllText(Path.Combine(DataPath, "MailServers.xml")))

        Dim Loaded As New clsAccounts(DataPath)
        Loaded.LoadAccounts()
        ' LoadAccounts makes the loaded store the global modGlobals.cSMTPServers. Servers counts
        ' from 1 and keeps the port and the SSL flag.
        Assert.Same(Loaded, modGlobals.cSMTPServers)
        Assert.Equal(1, Loaded.Servers.Count)
        Assert.Equal("pa55word", Loaded.Servers(1).Password)
        Assert.Equal(2525, Loaded.Servers(1).Port)
        Assert.True(Loaded.Servers(1).SSLRqd)
    End Sub
End Class
