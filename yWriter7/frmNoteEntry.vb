Imports LibYW7

''' <summary>
''' Edits the title and text of a project note. FormToData writes them back to the note.
''' </summary>
Friend Class frmNoteEntry
    Inherits Form

    Friend WithEvents txtTitle As TextBox
    Friend WithEvents txtDesc As TextBox
    Friend WithEvents cmdOK As Button
    Friend WithEvents cmdCancel As Button
    ''' <summary>
    ''' Set by DataToForm and written back by FormToData, so DataToForm must run first.
    ''' </summary>
    Private CurrentNote As clsNote

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Dim lblTitle As New Label With {.Text = "Title", .Location = New Point(12, 15), .AutoSize = True}
        txtTitle = New TextBox With {.Location = New Point(70, 12), .Width = 490, .Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right}
        txtDesc = New TextBox With {.Location = New Point(12, 45), .Size = New Size(548, 300), .Multiline = True, .AcceptsReturn = True, .ScrollBars = ScrollBars.Vertical,
            .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right}
        cmdOK = New Button With {.Text = "OK", .Location = New Point(404, 355), .DialogResult = DialogResult.OK, .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}
        cmdCancel = New Button With {.Text = "Cancel", .Location = New Point(485, 355), .DialogResult = DialogResult.Cancel, .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}
        ' Sized before the anchored controls go in, so they keep their places.
        ClientSize = New Size(572, 390)
        Controls.AddRange(New Control() {lblTitle, txtTitle, txtDesc, cmdOK, cmdCancel})
        CancelButton = cmdCancel
        StartPosition = FormStartPosition.CenterParent
        Text = "Note"
    End Sub

    Public Sub DataToForm(Note As clsNote)
        CurrentNote = Note
        txtTitle.Text = Note.Title
        txtDesc.Text = Note.DescText
    End Sub

    ''' <summary>
    ''' The form never calls this itself, so the note changes only when the caller calls it.
    ''' </summary>
    Public Sub FormToData()
        CurrentNote.Title = txtTitle.Text
        CurrentNote.DescText = txtDesc.Text
    End Sub

End Class
