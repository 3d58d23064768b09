Imports System.IO
Imports LibLorbetoWin
Imports Xunit

Public Class FileSelTests
    ' Export without "Always overwrite on export": a name already in the chosen folder is refused,
    ' wherever the current folder is, and the dialog comes back (here cancelled).
    <Fact>
    Public Sub GetOutputFilename_ForbidExisting_RefusesAFileInTheChosenFolder()
        Dim Existing As String = Path.Combine(Tests.ProjectTests.NewFolder(), "Exported Project.txt")
        File.WriteAllText(Existing, "earlier export")
        Dim Result As String
        Using MainWindow.AnswerDialogs(Existing, "OK", "Cancel")
            Result = New clsFileSel().GetOutputFilename("Specify a .TXT file to export to", Path.GetDirectoryName(Existing), "Exported Project.txt", "*.txt", True)
        End Using
        Assert.Equal("", Result)
    End Sub
End Class
