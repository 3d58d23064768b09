Imports System.Collections.ObjectModel
Imports LibYW7
Imports Xunit

Public Class FrmMainLoadTests

    ''' <summary>The command line the program gets when started with a project file.</summary>
    Private Class ProjectCommandLine
        Inherits Microsoft.VisualBasic.ApplicationServices.ConsoleApplicationBase
        Public Sub New(ProjectFile As String)
            InternalCommandLine = New ReadOnlyCollection(Of String)({ProjectFile})
        End Sub
    End Class

    ''' <summary>
    ''' The main window's Load with a fresh settings folder (basepath.ini in the current folder
    ''' names it) and a project file on the command line: the project is loaded, its chapters and
    ''' the first chapter's scenes are listed, and the title bar names it.
    ''' </summary>
    <Fact>
    Public Sub LoadOpensTheCommandLineProjectAndListsChaptersAndScenes()
        Dim folder As String = ProjectTests.NewFolder()
        Dim settings As String = IO.Path.Combine(folder, "settings")
        IO.Directory.CreateDirectory(settings)
        Dim file As String = ProjectTests.SmallProject(folder).FileWithPath
        Dim oldDir As String = Environment.CurrentDirectory
        Dim oldApp = LibLorbetoWin.modMy.MyApplication
        Dim oldConfig As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        Try
            ' Load empties the user's application data folder; here that is the test's own.
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", folder)
            IO.File.WriteAllText(IO.Path.Combine(folder, "basepath.ini"), settings)
            Environment.CurrentDirectory = folder
            LibLorbetoWin.modMy.MyApplication = New ProjectCommandLine(file)
            ' As the program's Sub Main does before the window is made.
            Text.Encoding.RegisterProvider(Text.CodePagesEncodingProvider.Instance)

            Using frm As New yWriter7.frmMain
                frm.Show()
                Application.DoEvents()
                Assert.Equal(2, frm.SJLChapters.Items.Count)
                Assert.Equal(2, frm.SJLScenes.Items.Count)
                Assert.Contains("The Test Novel", frm.Text)
                frm.Hide()
            End Using
        Finally
            LibLorbetoWin.modMy.MyApplication = oldApp
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", oldConfig)
            Environment.CurrentDirectory = oldDir
        End Try
    End Sub

End Class
