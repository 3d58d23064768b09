Imports LibYW7
Imports Xunit

''' <summary>Windows the main window opens on the loaded project: chapter sets, Global Search and Replace, Word Count Target.</summary>
Public Class ToolWindowsTests

    ' Picking set B after set A was loaded shows B's chapters and leaves B as it was saved.
    <Fact>
    Public Sub ChapterSetPickedNextKeepsItsChapters()
        Dim P As clsProject = ProjectTests.SmallProject(ProjectTests.NewFolder())
        Dim Ch1 As String = CStr(P.Chapters.ChapterByIndex(1).ID)
        Dim Ch2 As String = CStr(P.Chapters.ChapterByIndex(2).ID)
        P.ChapterSet("A") = New clsChIDSet("A", Ch1)
        P.ChapterSet("B") = New clsChIDSet("B", Ch2)
        Using F As New yWriter7.frmChapterSet(P, "A")
            F.Show()
            F.cmbChapterSet.SelectedItem = "B"
        End Using
        Assert.Equal(Ch2, P.ChapterSet("B").ChIDString)
        Assert.Equal(Ch1, P.ChapterSet("A").ChIDString)
    End Sub

    ' OK with nothing to find changes no text, even when the writer confirms.
    <Fact>
    Public Sub GlobalReplaceOfNothingChangesNoText()
        Dim P As clsProject = ProjectTests.SmallProject(ProjectTests.NewFolder())
        Using F As New yWriter7.frmGlobalReplace(P), Answers As Timer = MainWindow.AnswerDialogs("Yes", "OK")
            F.Show()
            F.txtReplaceWith.Text = "X"
            F.cmdOK.PerformClick()
        End Using
        Assert.Equal("Edmund came to the town on a wet night.", P.SceneByChIDAndIndex(P.Chapters.ChapterByIndex(1).ID, 1).Markup)
    End Sub

    ' A target passed by fewer words than there are days left counts as achieved.
    <Fact>
    Public Sub WordTargetJustPassedIsAchieved()
        Dim P As clsProject = ProjectTests.SmallProject(ProjectTests.NewFolder())
        P.WordTarget = P.Wordcount - 1
        Using F As New yWriter7.frmWordTarget(P)
            F.Show()
            Assert.Equal("Word count achieved", F.lblStatus.Text)
        End Using
    End Sub

End Class
