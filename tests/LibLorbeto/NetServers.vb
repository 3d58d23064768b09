Imports System.IO
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Starts the local servers the network tests talk to (Debian's FTP and SMTP servers, the update
''' server stand-in in stubs/) and stops them after.
''' </summary>
Public NotInheritable Class NetServer
    Implements IDisposable

    Public ReadOnly Port As Integer
    Private ReadOnly Proc As Process

    ''' <summary>
    ''' Runs Debian's python3 with Args, where "{port}" stands for a free port, and waits until the
    ''' port answers.
    ''' </summary>
    Public Sub New(Args As String)
        Port = FreePort()
        Dim Python As String = If(File.Exists("/usr/bin/python3"), "/usr/bin/python3", "python3")
        Dim Info As New ProcessStartInfo(Python, Args.Replace("{port}", Port.ToString)) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        Proc = Process.Start(Info)
        Dim Deadline As Date = Now.AddSeconds(15)
        Do
            Try
                Using c As New TcpClient("127.0.0.1", Port)
                End Using
                Exit Do
            Catch ex As SocketException
                If Proc.HasExited Then Throw New Exception("Server did not start: " & Proc.StandardError.ReadToEnd())
                If Now > Deadline Then Throw New TimeoutException("Server did not answer on port " & Port)
                Threading.Thread.Sleep(100)
            End Try
        Loop
    End Sub

    Public Shared Function FreePort() As Integer
        Dim L As New TcpListener(IPAddress.Loopback, 0)
        L.Start()
        FreePort = CType(L.LocalEndpoint, IPEndPoint).Port
        L.Stop()
    End Function

    Public Shared Function StubsFolder() As String
        Dim Folder As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(Folder, "stubs"))
            Folder = Path.GetDirectoryName(Folder.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Return Path.Combine(Folder, "stubs")
    End Function

    Public Shared Function TempFolder() As String
        TempFolder = Path.Combine(Path.GetTempPath(), "nettest_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(TempFolder)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Proc.HasExited Then Proc.Kill()
        Proc.WaitForExit()
        Proc.Dispose()
    End Sub
End Class
