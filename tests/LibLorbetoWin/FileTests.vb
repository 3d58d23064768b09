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
End Class
