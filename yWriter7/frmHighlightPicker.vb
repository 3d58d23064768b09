Imports yWriter7.YWRichTextBox.Globals

''' <summary>
''' Picks which highlight colours a report covers: the checked rows of ListView1, in the order of
''' the highlight colours.
''' </summary>
Friend Class frmHighlightPicker
    Inherits Form

    Friend WithEvents ListView1 As ListView
    Friend WithEvents cmdOK As Button
    Friend WithEvents cmdCancel As Button

    Public Sub New()
        InitializeComponent()
        Dim Colours As Color() = modMarkup.HighlightColors()
        ' Row i stands for highlight i and is labelled from 1, shaded in its colour. Every row
        ' starts checked, so by default all highlights are picked.
        For i As Integer = 0 To Colours.Length - 1
            Dim Row As ListViewItem = ListView1.Items.Add("Highlight " & (i + 1))
            Row.BackColor = Colours(i)
            Row.Checked = True
        Next
    End Sub

    Private Sub InitializeComponent()
        ListView1 = New ListView With {.Location = New Point(12, 12), .Size = New Size(260, 160), .View = View.List, .CheckBoxes = True}
        cmdOK = New Button With {.Text = "OK", .Location = New Point(116, 182), .DialogResult = DialogResult.OK}
        cmdCancel = New Button With {.Text = "Cancel", .Location = New Point(197, 182), .DialogResult = DialogResult.Cancel}
        Controls.AddRange(New Control() {ListView1, cmdOK, cmdCancel})
        AcceptButton = cmdOK
        CancelButton = cmdCancel
        ClientSize = New Size(284, 217)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Pick Highlights"
    End Sub

End Class
