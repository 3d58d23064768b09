Imports System.IO
Imports LibLorbetoWin
Imports Xunit

Public Class FileTests
    ' E-book export runs the batch file the exporter wrote and waits for it; the current folder
    ' is the same afterwards.
    <Fact>
    Public Sub RunFileWithWait_RunsToTheEndAndKeepsTheCurrentFolder()
        Dim Dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Dir)
        Dim Script As String = Path.Combine(Dir, "convert.sh")
        Dim Marker As String = Path.Combine(Dir, "done.txt")
        File.WriteAllText(Script, "#!/bin/sh" & vbLf & "sleep 1" & vbLf & "echo done > '" & Marker & "'" & vbLf)
        Process.Start("chmod", "+x " & Script).WaitForExit()
        Dim Before As String = CurDir()

        Call New clsFile().RunFileWithWait(Script, "")

        Assert.True(File.Exists(Marker))
        Assert.Equal(Before, CurDir())
    End Sub

    ' Restore Autobackup opens the folder it extracted the project to, as its working folder.
    <Fact>
    Public Sub RunFile_OpensTheFolderInTheWorkingFolderGiven()
        Dim Extracted As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName(), "Novel")
        Directory.CreateDirectory(Extracted)
        Dim Marker As String = Path.Combine(Extracted, "opened.txt")
        Dim OldPath As String = Tests.ProjectTests.StandInOpener("echo ""$(pwd -P)/ $1"" > '" & Marker & ".part'; mv '" & Marker & ".part' '" & Marker & "'")
        Dim F As New clsFile()
        Try
            F.RunFile(F.PathOnly(Extracted), F.PathOnly(Extracted))
        Finally
            Environment.SetEnvironmentVariable("PATH", OldPath)
        End Try
        Assert.True(Threading.SpinWait.SpinUntil(Function() File.Exists(Marker), 5000))
        Assert.Equal(F.PathOnly(Extracted) & " " & F.PathOnly(Extracted), File.ReadAllText(Marker).Trim())
    End Sub
End Class
