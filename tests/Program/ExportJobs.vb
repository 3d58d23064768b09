Imports LibYW7
Imports Xunit

Public Class ExportJobTests

    ' The conversion script the ebook export writes has no run bit off Windows: the main window
    ' has the shell read it.
    <Fact>
    Public Sub EbookBatchRunnerRunsTheScriptWithTheShell()
        Dim Folder As String = ProjectTests.NewFolder()
        Dim Script As String = IO.Path.Combine(Folder, "Convert To Epub.sh")
        IO.File.WriteAllText(Script, "echo done > """ & IO.Path.Combine(Folder, "ran.txt") & """" & vbLf)
        Using Main As New yWriter7.frmMain
            GetType(yWriter7.frmMain).GetMethod("EbookBatchRunner", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Main, {Script})
        End Using
        Assert.True(IO.File.Exists(IO.Path.Combine(Folder, "ran.txt")))
    End Sub

End Class
