Imports yWriter7.YWRichTextBox.Globals

''' <summary>
''' Sets the editor's highlight colours: click a colour to change it.
''' </summary>
Friend Class frmHighlightColours
    Inherits Form

    Friend WithEvents ListColours As ListBox
    Friend WithEvents cmdClose As Button

    Public Sub New()
        InitializeComponent()
        FillList()
    End Sub

    Private Sub InitializeComponent()
        ListColours = New ListBox With {.Location = New Point(12, 12), .Size = New Size(260, 150), .DrawMode = DrawMode.OwnerDrawFixed, .ItemHeight = 22}
        cmdClose = New Button With {.Text = "Close", .Location = New Point(197, 172), .DialogResult = DialogResult.OK}
        Controls.AddRange(New Control() {ListColours, cmdClose})
        AcceptButton = cmdClose
        ClientSize = New Size(284, 207)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Highlight Colours"
    End Sub

    ''' <summary>
    ''' Clears first, so refilling after a colour change replaces every row. Each row holds a Color,
    ''' and its position is that highlight's index.
    ''' </summary>
    Private Sub FillList()
        ListColours.Items.Clear()
        For Each C As Color In modMarkup.HighlightColors()
            ListColours.Items.Add(C)
        Next
    End Sub

    Private Sub ListColours_DrawItem(sender As Object, e As DrawItemEventArgs) Handles ListColours.DrawItem
        If e.Index < 0 Then Exit Sub
        e.DrawBackground()
        Using B As New SolidBrush(CType(ListColours.Items(e.Index), Color))
            ' The swatch is inset 2 pixels and is 40 wide. With ItemHeight 22 it is 18 tall, and
            ' the label starts at 50 to clear it.
            e.Graphics.FillRectangle(B, e.Bounds.X + 2, e.Bounds.Y + 2, 40, e.Bounds.Height - 4)
        End Using
        TextRenderer.DrawText(e.Graphics, "Highlight " & (e.Index + 1), ListColours.Font, New Point(e.Bounds.X + 50, e.Bounds.Y + 3), e.ForeColor)
    End Sub

    Private Sub ListColours_Click(sender As Object, e As EventArgs) Handles ListColours.Click
        Dim Index As Integer = ListColours.SelectedIndex
        If Index < 0 Then Exit Sub
        Using dlg As New ColorDialog With {.Color = CType(ListColours.Items(Index), Color), .FullOpen = True}
            If dlg.ShowDialog(Me) = DialogResult.OK Then
                ' The list index is the highlight index, because FillList adds colours in
                ' HighlightColors order. Refilling then shows the new colour.
                modMarkup.SetHighlightColor(Index, dlg.Color)
                FillList()
            End If
        End Using
    End Sub

End Class
