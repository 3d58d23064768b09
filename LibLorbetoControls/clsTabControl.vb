''' <summary>
''' Paints tab headers itself: each tab is filled with its page's BackColor and its text is drawn in
''' the page's ForeColor. DrawItem is raised only when DrawMode is OwnerDrawFixed.
''' </summary>
Public Class clsTabControl
    Inherits TabControl

    Private Sub DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs) Handles MyBase.DrawItem
        Dim ThisTab As TabPage = TabPages(e.Index)
        Using TabBrush As New SolidBrush(ThisTab.BackColor)
            e.Graphics.FillRectangle(TabBrush, e.Bounds)
        End Using
        Dim TextBounds As Rectangle = e.Bounds
        ' The selected tab's text is raised 2 pixels and other tabs are lowered 1 pixel.
        Dim Offset As Integer = If((e.State And DrawItemState.Selected) = DrawItemState.Selected, -2, +1)
        TextBounds.Offset(1, Offset)
        TextRenderer.DrawText(e.Graphics, ThisTab.Text, e.Font, TextBounds, ThisTab.ForeColor)
    End Sub
    Private Sub SystemColorsChanged(sender As Object, e As EventArgs) Handles MyBase.SystemColorsChanged
    End Sub


End Class
