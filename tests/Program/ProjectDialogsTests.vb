Imports LibYW7
Imports Xunit

''' <summary>Windows the main window opens for the loaded project: Tools > Daily Progress Log.</summary>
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

End Class
