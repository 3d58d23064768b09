Imports System.Text.RegularExpressions

''' <summary>
''' Last page of the work-in-progress import: lists the chapters and scene counts the text will
''' be split into (the same rule as clsImportWorkInProgress), before the import is confirmed.
''' </summary>
Friend Class frmImportWIP3
    Inherits Form

    Friend WithEvents lstPreview As ListBox
    Friend WithEvents cmdImport As Button
    Friend WithEvents cmdBack As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        lstPreview = New ListBox With {.Location = New Point(12, 12), .Size = New Size(560, 300),
            .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right}
        cmdImport = New Button With {.Text = "Import", .Location = New Point(416, 322), .DialogResult = DialogResult.OK, .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}
        cmdBack = New Button With {.Text = "Back", .Location = New Point(497, 322), .DialogResult = DialogResult.Cancel, .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}
        ' Sized before the anchored controls go in, so they keep their places.
        ClientSize = New Size(584, 357)
        Controls.AddRange(New Control() {lstPreview, cmdImport, cmdBack})
        AcceptButton = cmdImport
        CancelButton = cmdBack
        StartPosition = FormStartPosition.CenterParent
        Text = "Import Work In Progress"
    End Sub

    Public Sub DataToForm(Content As String, ChapterHeading As String, SceneBreak As String)
        lstPreview.Items.Clear()
        Dim Matches As MatchCollection = Regex.Matches(Content, Regex.Escape(ChapterHeading) & "[ ]+\d+")
        For i As Integer = 0 To Matches.Count - 1
            Dim StartAt As Integer = Matches(i).Index + Matches(i).Length
            Dim EndAt As Integer = If(i < Matches.Count - 1, Matches(i + 1).Index, Content.Length)
            Dim Scenes As Integer = Split(Content.Substring(StartAt, EndAt - StartAt), SceneBreak).Length
            lstPreview.Items.Add(Matches(i).Value & ": " & Scenes & " scene(s)")
        Next
        If Matches.Count = 0 Then lstPreview.Items.Add("No chapter headings found.")
        cmdImport.Enabled = Matches.Count > 0
    End Sub

End Class
