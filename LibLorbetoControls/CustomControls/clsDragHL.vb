' Draws a translucent, dotted-edged box over one rectangle of a control while dragging, and erases
' the box drawn before it. Highlight keeps the rectangle last drawn. DrawHighlight uses it to skip
' redrawing the same bounds, and ClearHighlight uses it to know which area to invalidate so the
' control repaints over the old box.
Imports System.Drawing.Drawing2D
Imports System.Drawing

Namespace CustomControls
Public Class clsDragHL

    Public Highlight As Rectangle = Rectangle.Empty
    Private mvarHLBG As Color = SystemColors.HighlightText
    Private mvarHLFG As Color = SystemColors.Highlight


    Public Sub ClearHighlight(ByVal C As Control)

        ' Comparing with Nothing compares with the default Rectangle, which is empty, so nothing
        ' is invalidated before the first box is drawn.
        If Not Highlight = Nothing Then
            C.Invalidate(Highlight)
        End If
    End Sub



    Public Sub DrawHighlight(ByVal C As Control, ByVal Bounds As Rectangle)
        Try

            ' Drawing the same bounds again would stack a second 64-alpha fill and darken the box,
            ' so an unchanged target returns at once.
            If Highlight = Bounds Then
                Exit Sub
            End If

            Using HLPen As New Pen(Color.FromArgb(64, mvarHLFG), 2)
            HLPen.DashStyle = Drawing2D.DashStyle.Dot

            ClearHighlight(C)
            Highlight = Bounds
            Using G As Graphics = C.CreateGraphics, HLBrush As New SolidBrush(Color.FromArgb(64, mvarHLFG))
            G.FillRectangle(HLBrush, Highlight)
            G.DrawRectangle(HLPen, Highlight)

            End Using
            End Using
            ' DoEvents processes pending messages, including the repaint that ClearHighlight
            ' queued for the old box; any drawing failure is swallowed.
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception

        End Try
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub
End Class
End Namespace
