Namespace CustomControls
Public Class clsRowHighlight
    Public Sub HighlightTarget(ByVal e As System.Windows.Forms.DragEventArgs, ByVal TargetList As SJList, ByVal HighlightRect As Rectangle)
        ' DragEventArgs gives screen coordinates, which must be converted to client coordinates
        ' before hit testing.
        Dim TargetPoint As Point = TargetList.PointToClient(New Point(e.X, e.Y))
        Dim TargetItem As clsRow = TargetList.GetItemAt(TargetPoint.X, TargetPoint.Y)
        If Not TargetItem Is Nothing Then
            If Not HighlightRect = TargetItem.Bounds Then
                If Not HighlightRect = Nothing Then
                    TargetList.Invalidate(HighlightRect)
                End If
                HighlightRect = TargetItem.Bounds
                Dim G As Graphics = TargetList.CreateGraphics
                ' Alpha 64 over the system highlight colour keeps the row text readable.
                G.FillRectangle(New SolidBrush(Color.FromArgb(64, Color.FromKnownColor(KnownColor.Highlight))), HighlightRect)
                G.Dispose()
            End If

        Else
            ' The pointer is over no row, so any old highlight is erased.
            If Not HighlightRect = Nothing Then
                TargetList.Invalidate(HighlightRect)
            End If
        End If

    End Sub
End Class
End Namespace
