Imports LibYW7
Imports Xunit

''' <summary>Windows the main window opens for the loaded project: Tools > Daily Progress Log and Project > Project Settings.</summary>
Public Class ProjectDialogsTests

    ' The word log's list keeps clear of its four buttons, so they show and can be clicked (under
    ' Mono the list grew with every font change and covered them).
    <Fact>
    Public Sub WordLogListLeavesItsButtonsInSight()
        Using W As New yWriter7.frmWordLog
            W.DataToForm(ProjectTests.SmallProject(ProjectTests.NewFolder()))
            W.Show()
            Application.DoEvents()
            For Each B As Button In {W.cmdClip, W.cmdResetToday, W.cmdWipeLog, W.cmdOK}
                Assert.False(W.ListWords.Bounds.IntersectsWith(B.Bounds), B.Text)
                Assert.True(W.ClientRectangle.Contains(B.Bounds), B.Text)
            Next
        End Using
    End Sub

    ' A new project's unset deadlines (0001-01-01) get their default dates, not "00:00:00".
    <Fact>
    Public Sub ProjectSettingsDatesANewProjectsDeadlines()
        Using F As New yWriter7.frmProjectSettings(ProjectTests.SmallProject(ProjectTests.NewFolder()))
            F.Show()
            Assert.Equal(CStr(Today.AddDays(29)), F.lblDeadlineEnd0.Text)
        End Using
    End Sub

    ' "Create a project.css file" writes the project.css the e-book export reads, and the export
    ' takes it as up to date, with the writer's own edits.
    <Fact>
    Public Sub CreatedProjectCssIsTheOneTheEbookExportTakes()
        Dim P As clsProject = ProjectTests.SmallProject(ProjectTests.NewFolder())
        Dim OldPath As String = ProjectTests.StandInOpener("exit 0")
        ' The message box the button shows is closed.
        Using F As New yWriter7.frmProjectSettings(P), Closer As Timer = MainWindow.AnswerDialogs()
            F.Show()
            F.TabControl1.SelectedTab = F.TabPage6
            F.cmdWriteCSS.PerformClick()
        End Using
        Environment.SetEnvironmentVariable("PATH", OldPath)
        IO.File.AppendAllText(IO.Path.Combine(P.ProjectPath, "project.css"), "p.mine { }")
        Assert.EndsWith("p.mine { }", modEpubSubs.CSSOverrideIfApplicable(P))
    End Sub

End Class
