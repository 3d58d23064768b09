Imports System.Collections.ObjectModel
Imports System.IO
Imports LibLorbeto
Imports Xunit

''' <summary>
''' Each test starts the local FTP stub from stubs/ with the user writer and password secret,
''' serving its own temporary folder.
''' </summary>
Public Class NetFtpTests
    ' The FTP upload and download forms send and fetch files through clsFTPFluent.
    <Fact>
    Public Sub UploadThenDownload_AgainstLocalServer()
        Dim ServerRoot As String = NetServer.TempFolder()
        Directory.CreateDirectory(Path.Combine(ServerRoot, "site"))
        Dim Local As String = NetServer.TempFolder()
        Dim Source As String = Path.Combine(Local, "chapter.txt")
        File.WriteAllText(Source, "It was a dark and stormy night.")
        Using Server As New NetServer(Path.Combine(NetServer.StubsFolder(), "ftp_server.py") & " {port} " & ServerRoot & " writer secret")
            Dim Ftp As New clsFTPFluent
            Dim Reported As Long = 0
            ' Reported keeps the last Bytes value. After the upload it equals 31, the byte length
            ' of the sentence, so the final report covers the whole file.
            AddHandler Ftp.TransferProgress, Sub(Bytes, Percent, FileNumber, FileCount, LocalPath) Reported = Bytes
            Assert.True(Ftp.OpenConnection("127.0.0.1", Server.Port, "writer", "secret", False))
            ' The upload lands in ServerRoot/site, and the later download by bare name finds it
            ' there, so the directory set here stays current for both calls.
            Ftp.SetFTPDirectory("site")
            Assert.True(Ftp.UploadFiles(New Collection(Of FileInfo) From {New FileInfo(Source)}, "site"))
            Assert.Equal("It was a dark and stormy night.", File.ReadAllText(Path.Combine(ServerRoot, "site", "chapter.txt")))
            Assert.Equal(31L, Reported)

            Dim Fetched As String = Path.Combine(Local, "fetched.txt")
            Assert.True(Ftp.DownloadFile("chapter.txt", Fetched))
            Assert.Equal("It was a dark and stormy night.", File.ReadAllText(Fetched))
            Ftp.CloseConnection()
        End Using
    End Sub

    ' The upload form offers a retry when OpenConnection returns False.
    <Fact>
    Public Sub OpenConnection_WrongPassword_ReturnsFalse()
        Using Server As New NetServer(Path.Combine(NetServer.StubsFolder(), "ftp_server.py") & " {port} " & NetServer.TempFolder() & " writer secret")
            ' A rejected login gives False rather than an exception.
            Assert.False(New clsFTPFluent().OpenConnection("127.0.0.1", Server.Port, "writer", "wrong", False))
        End Using
    End Sub
End Class
