''' <summary>
''' Second page of the work-in-progress import: the text that starts each chapter (followed by
''' its number) and the text between scenes.
''' </summary>
Friend Class frmImportWIP2
    Inherits Form

    ''' <summary>
    ''' Both boxes start filled, with "Chapter" and "* * *", matching the help text's example.
    ''' </summary>
    Friend WithEvents txtChapterTitle As TextBox
    Friend WithEvents txtSceneBreak As TextBox
    Friend WithEvents cmdNext As Button
    Friend WithEvents cmdCancel As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Dim lblHelp As New Label With {.Location = New Point(12, 12), .Size = New Size(560, 40),
            .Text = "Each chapter starts with this text followed by its number, e.g. ""Chapter 1"". Scenes within a chapter are separated by the scene break text."}
        Dim lblChapter As New Label With {.Text = "Chapter heading", .Location = New Point(12, 65), .AutoSize = True}
        Dim lblScene As New Label With {.Text = "Scene break", .Location = New Point(12, 100), .AutoSize = True}
        txtChapterTitle = New TextBox With {.Location = New Point(150, 62), .Width = 200, .Text = "Chapter"}
        txtSceneBreak = New TextBox With {.Location = New Point(150, 97), .Width = 200, .Text = "* * *"}
        cmdNext = New Button With {.Text = "Next", .Location = New Point(416, 140), .DialogResult = DialogResult.OK, .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}
        cmdCancel = New Button With {.Text = "Cancel", .Location = New Point(497, 140), .DialogResult = DialogResult.Cancel, .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}
        ' Sized before the anchored controls go in, so they keep their places.
        ClientSize = New Size(584, 175)
        Controls.AddRange(New Control() {lblHelp, lblChapter, lblScene, txtChapterTitle, txtSceneBreak, cmdNext, cmdCancel})
        AcceptButton = cmdNext
        CancelButton = cmdCancel
        StartPosition = FormStartPosition.CenterParent
        Text = "Import Work In Progress"
    End Sub

End Class
