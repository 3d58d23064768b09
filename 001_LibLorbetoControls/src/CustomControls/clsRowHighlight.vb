Namespace CustomControls
Public Class clsRowHighlight

    Public Sub HighlightTarget(ByVal e As Windows.Forms.DragEventArgs, ByVal TargetList As SJList, ByRef HighlightRect As Rectangle)
        Dim TargetItem As clsRow
        Dim p As Point
        ' Drag coordinates arrive in screen space and must be converted to client space before
        ' hit-testing rows.
        p = TargetList.PointToClient(New Point(e.X, e.Y))
        TargetItem = TargetList.GetItemAt(p.X, p.Y)
        If Not TargetItem Is Nothing Then
            If HighlightRect <> TargetItem.Bounds Then
                ' Remove the frame from where it was previously.
                ' If it will be drawn in the same place, don't bother.
                If HighlightRect <> Rectangle.Empty Then TargetList.Invalidate(HighlightRect)
                ' Paint the frame around the target item
                ' Destination rectangle.
                HighlightRect = TargetItem.Bounds
                ' Drawing goes straight onto the control, so the next repaint of that area erases
                ' it; the Invalidate calls rely on this.
                Dim myGraphics As Graphics = TargetList.CreateGraphics()
                ' An alpha of 64 out of 255 gives roughly quarter opacity, so the row beneath
                ' still shows through the system highlight colour.
                Using highlightBrush As New SolidBrush(Color.FromArgb(64, Color.FromKnownColor(KnownColor.Highlight)))
                    myGraphics.FillRectangle(highlightBrush, HighlightRect)
                End Using
                myGraphics.Dispose()
            End If
        Else
            'no target item...remove the frame
            If HighlightRect <> Rectangle.Empty Then TargetList.Invalidate(HighlightRect)
            HighlightRect = Rectangle.Empty
        End If
    End Sub

End Class
End Namespace
