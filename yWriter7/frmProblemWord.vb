Imports LibLorbetoWin.Globals

''' <summary>
''' Asks for one problem word and what to suggest instead (frmProblemWords adds and edits them).
''' </summary>
Friend Class frmProblemWord
    Inherits Form

    ''' <summary>
    ''' These boxes are Friend, and the form has no method that returns the entries, so callers read
    ''' them directly.
    ''' </summary>
    Friend WithEvents txtProblemWord As TextBox
    Friend WithEvents txtReplacement As TextBox
    Friend WithEvents cmdOK As Button
    Friend WithEvents cmdCancel As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Dim lblWord As New Label With {.Text = "Problem word", .Location = New Point(12, 15), .AutoSize = True}
        Dim lblReplacement As New Label With {.Text = "Replacement", .Location = New Point(12, 50), .AutoSize = True}
        txtProblemWord = New TextBox With {.Location = New Point(130, 12), .Width = 250}
        txtReplacement = New TextBox With {.Location = New Point(130, 47), .Width = 250}
        cmdOK = New Button With {.Text = "OK", .Location = New Point(224, 85), .DialogResult = DialogResult.OK}
        cmdCancel = New Button With {.Text = "Cancel", .Location = New Point(305, 85), .DialogResult = DialogResult.Cancel}
        Controls.AddRange(New Control() {lblWord, lblReplacement, txtProblemWord, txtReplacement, cmdOK, cmdCancel})
        AcceptButton = cmdOK
        CancelButton = cmdCancel
        ClientSize = New Size(395, 122)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Problem Word"
    End Sub

    ''' <summary>
    ''' Only fills the boxes.
    ''' </summary>
    Public Sub DataToForm(ProblemWord As String, Replacement As String)
        txtProblemWord.Text = ProblemWord
        txtReplacement.Text = Replacement
    End Sub

End Class
