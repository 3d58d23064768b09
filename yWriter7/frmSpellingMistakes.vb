Imports LibLorbeto
Imports LibLorbeto.SJSpell
Imports LibYW7

''' <summary>
''' Lists the words the spelling check rejects in the project's scenes, with how often each occurs.
''' Double-clicking a word raises FindFirst, so the main window searches for it.
''' </summary>
Friend Class frmSpellingMistakes
    Inherits Form

    Public Event FindFirst(strFind As String)

    Friend WithEvents ListView1 As ListView
    Private cProject As clsProject

    Public Sub New(P As clsProject)
        cProject = P
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        ListView1 = New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True}
        ListView1.Columns.Add("Word", 250)
        ListView1.Columns.Add("Count", 80, HorizontalAlignment.Right)
        Controls.Add(ListView1)
        ClientSize = New Size(360, 460)
        StartPosition = FormStartPosition.CenterParent
        Text = "Spelling Mistakes"
    End Sub

    Private Sub frmSpellingMistakes_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' Filled each time it is shown again, since closing only hides it.
        If Visible Then FillList()
    End Sub

    Private Sub FillList()
        Dim Counts As New SortedDictionary(Of String, Integer)(StringComparer.CurrentCultureIgnoreCase)
        For Each Sc As clsScene In cProject.Scenes
            Dim Text As String = Sc.PlainText()
            For Each Match As clsTextMatch In modSpellCheckRTF.SpellCheckPlainText(Text)
                Dim Word As String = Text.Substring(Match.Loc, Match.Len)
                Counts(Word) = If(Counts.ContainsKey(Word), Counts(Word), 0) + 1
            Next
        Next
        ListView1.BeginUpdate()
        ListView1.Items.Clear()
        For Each Pair In Counts
            ListView1.Items.Add(Pair.Key).SubItems.Add(Pair.Value.ToString)
        Next
        ListView1.EndUpdate()
    End Sub

    Private Sub ListView1_DoubleClick(sender As Object, e As EventArgs) Handles ListView1.DoubleClick
        If ListView1.FocusedItem IsNot Nothing Then RaiseEvent FindFirst(ListView1.FocusedItem.Text)
    End Sub

    Private Sub frmSpellingMistakes_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Hidden, not closed, so the main window can show it again.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Hide()
        End If
    End Sub

End Class
