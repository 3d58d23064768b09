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
    ''' Opens the main window as the program's start does: a fresh settings folder (basepath.ini in
    ''' the current folder names it) and SmallProject's file, first changed by Prepare, on the
    ''' command line. Act gets the shown window and the project file.
    ''' </summary>
    Friend Shared Sub WithMainWindow(Prepare As Action(Of clsProject), Act As Action(Of yWriter7.frmMain, String))
        Dim folder As String = ProjectTests.NewFolder()
        Dim settings As String = IO.Path.Combine(folder, "settings")
        IO.Directory.CreateDirectory(settings)
        Dim P As clsProject = ProjectTests.SmallProject(folder)
        If Prepare IsNot Nothing Then
            Prepare(P)
            Assert.True(P.CriticalSave)
        End If
        Dim file As String = P.FileWithPath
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
                Act(frm, file)
                frm.Hide()
            End Using
        Finally
            LibLorbetoWin.modMy.MyApplication = oldApp
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", oldConfig)
            Environment.CurrentDirectory = oldDir
        End Try
    End Sub

    ''' <summary>
    ''' The main window's Load with a project file on the command line: the project is loaded, its
    ''' chapters and the first chapter's scenes are listed, and the title bar names it.
    ''' </summary>
    <Fact>
    Public Sub LoadOpensTheCommandLineProjectAndListsChaptersAndScenes()
        WithMainWindow(Nothing, Sub(frm, file)
                                    Assert.Equal(2, frm.SJLChapters.Items.Count)
                                    Assert.Equal(2, frm.SJLScenes.Items.Count)
                                    Assert.Contains("The Test Novel", frm.Text)
                                End Sub)
    End Sub

End Class
