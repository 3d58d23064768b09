Option Strict Off
Option Explicit On

Imports System.Windows.Forms

Public Class clsListItemHighlight

    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' HighlightRect is the row currently highlighted; an empty Rectangle means no row is
    ''' highlighted.
    ''' </summary>
    Public Sub HighlightTarget(ByVal e As System.Windows.Forms.DragEventArgs, ByVal TargetList As ListView, ByRef HighlightRect As Rectangle)
        Dim clientPos As Point
        Dim OverItem As ListViewItem
        Dim g As Drawing.Graphics

        ' compute the client point to drag from the mouse location
        clientPos = TargetList.PointToClient(New Point(e.X, e.Y))

        ' get the target
        OverItem = TargetList.GetItemAt(clientPos.X, clientPos.Y)

        ' GetItemAt returns Nothing when the pointer is over empty list space, not over a row.
        If (Not OverItem Is Nothing) Then

            ' If this is a different target than the previous one...
            If (HighlightRect <> OverItem.Bounds) Then


                ' first remove highlight of previous drop target
                If (HighlightRect <> Nothing) Then
                    ' remove previous tracker
                    TargetList.Invalidate(HighlightRect)
                End If

                HighlightRect = OverItem.Bounds

                ' Drawing through CreateGraphics is not kept, so the next repaint of that area
                ' erases the overlay.
                g = TargetList.CreateGraphics
                ' Alpha 64 of 255 keeps the row text readable under the tint.
                Using tintBrush As New SolidBrush(Color.FromArgb(64, Color.FromKnownColor(KnownColor.Highlight)))
                    g.FillRectangle(tintBrush, HighlightRect)
                End Using

                ' Dispose of the Graphics object to avoid leaks.
                g.Dispose()

            End If
        Else

            ' no drop target, remove current tracker
            If (HighlightRect <> Nothing) Then
                ' Repainting only that rectangle removes the overlay without redrawing the whole
                ' list.
                TargetList.Invalidate(HighlightRect)
                HighlightRect = Rectangle.Empty
            End If

        End If

    End Sub

End Class
