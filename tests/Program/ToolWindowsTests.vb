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

    ' On the storyboard a card dropped on a later scene of its own chapter goes in before that
    ' scene, as it does in another chapter. Medium cards: column c starts at x 94 + 164 (c - 1),
    ' the viewpoint's row 2 at y 135.
    <Fact>
    Public Sub StoryboardCardDroppedOnALaterSceneGoesBeforeIt()
        Dim P As clsProject = ProjectTests.SmallProject(ProjectTests.NewFolder())
        Dim Ch As clsChapter = P.Chapters.ChapterByIndex(1)
        Dim IDs As Integer() = {Ch(1), Ch(2), P.AddNewScene(Ch.ID)}
        P.EnableStoryboardEdits = True
        Using F As New yWriter7.frmStoryBoard(P)
            F.Show()
            Dim Mouse = Sub(Name As String, X As Integer) GetType(Control).GetMethod(Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F.picStoryBoard, {New MouseEventArgs(MouseButtons.Left, 1, X, 145, 0)})
            Mouse("OnMouseDown", 114)
            Mouse("OnMouseMove", 442)
            Mouse("OnMouseUp", 442)
        End Using
        Assert.Equal({IDs(1), IDs(0), IDs(2)}, {Ch(1), Ch(2), Ch(3)})
    End Sub

End Class
