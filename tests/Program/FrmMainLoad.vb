Imports LibYW7
Imports Xunit

Public Class FrmMainLoadTests

    ''' <summary>
    ''' The main window's Load with a fresh settings folder (basepath.ini in the current folder
    ''' names it) and a project file on the command line: the project is loaded, its chapters and
    ''' the first chapter's scenes are listed, and the title bar names it.
    ''' </summary>
    <Fact>
    Public Sub LoadOpensTheCommandLineProjectAndListsChaptersAndScenes()
        Dim file As String = ProjectTests.SmallProject(ProjectTests.NewFolder()).FileWithPath
        MainWindow.WithMainWindow(file,
            Sub(frm)
                Assert.Equal(2, frm.SJLChapters.Items.Count)
                Assert.Equal(2, frm.SJLScenes.Items.Count)
                Assert.Contains("The Test Novel", frm.Text)
            End Sub)
    End Sub

End Class
