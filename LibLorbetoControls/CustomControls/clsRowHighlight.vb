' Shades the SJList row under the cursor during a drag and erases the previous shading. The caller
' keeps the last shaded rectangle in HighlightRect between calls, so it should pass the same
' variable each time.
Namespace CustomControls
Public Class clsRowHighlight
    Public Sub HighlightTarget(ByVal e As System.Windows.Forms.DragEventArgs, ByVal TargetList As SJList, ByRef HighlightRect As Rectangle)
        ' The drag coordinates are in screen space and must be converted to the list's client
        ' space before hit-testing.
        Dim TargetPoint As Point = TargetList.PointToClient(New Point(e.X, e.Y))
        Dim TargetItem As clsRow = TargetList.GetItemAt(TargetPoint.X, TargetPoint.Y)
        If Not TargetItem Is Nothing Then
            ' Shading the same row again would stack the 64-alpha fill and darken it, so only a
            ' change of row redraws.
            If Not HighlightRect = TargetItem.Bounds Then
                If Not HighlightRect = Nothing Then
                    TargetList.Invalidate(HighlightRect)
                End If
                HighlightRect = TargetItem.Bounds
                Dim G As Graphics = TargetList.CreateGraphics
                Using HighlightBrush As New SolidBrush(Color.FromArgb(64, Color.FromKnownColor(KnownColor.Highlight)))
                    G.FillRectangle(HighlightBrush, HighlightRect)
                End Using
                G.Dispose()
            End If

        Else
            ' When the cursor is over no row, the old shading is invalidated and HighlightRect is
            ' reset to empty for the next call.
            If Not HighlightRect = Nothing Then
                TargetList.Invalidate(HighlightRect)
                HighlightRect = Rectangle.Empty
            End If
        End If

    End Sub
End Class
End Namespace
