' A ListView with double buffering and notify messages turned on. Notify messages with id &H14 are
' not passed to the base OnNotifyMessage. Column headers are drawn here, with background and text
' colours derived from the control's colours through DimOrBrighten, while items and subitems keep
' default drawing.
Imports LibLorbeto.cColours

Public Class ListViewNF
    Inherits System.Windows.Forms.ListView

    Public Sub New()
        MyBase.New()
        ' OptimizedDoubleBuffer with AllPaintingInWmPaint paints through an off-screen buffer.
        SetStyle(ControlStyles.OptimizedDoubleBuffer Or _
        ControlStyles.AllPaintingInWmPaint, True)
        ' Without EnableNotifyMessage, OnNotifyMessage would not be called.
        SetStyle(ControlStyles.EnableNotifyMessage, True)
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
    End Sub

    Protected Overrides Sub OnNotifyMessage(ByVal m As Message)
        Try
            ' Exceptions from the base handling are swallowed.
            If m.Msg <> &H14 Then
                MyBase.OnNotifyMessage(m)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub DrawColumnHeader(sender As Object, e As DrawListViewColumnHeaderEventArgs) Handles MyBase.DrawColumnHeader
        ' A new StringFormat aligns Near, so left-aligned headers need no case.
        Using sf As StringFormat = New StringFormat()
            Select Case e.Header.TextAlign
                Case HorizontalAlignment.Center : sf.Alignment = StringAlignment.Center
                Case HorizontalAlignment.Right : sf.Alignment = StringAlignment.Far
            End Select
            Using bgBrush As New SolidBrush(DimOrBrighten(Me.BackColor, 5))
                e.Graphics.FillRectangle(bgBrush, e.Bounds)
            End Using
            Using fgBrush As New SolidBrush(DimOrBrighten(e.ForeColor, 5))
                e.Graphics.DrawString(e.Header.Text, e.Font, fgBrush, e.Bounds, sf)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' DrawDefault leaves items and subitems to the standard drawing.
    ''' </summary>
    Private Sub Drawitem(sender As Object, e As DrawListViewItemEventArgs) Handles MyBase.DrawItem
        e.DrawDefault = True
    End Sub

    Private Sub Drawsubitem(sender As Object, e As DrawListViewSubItemEventArgs) Handles MyBase.DrawSubItem
        e.DrawDefault = True
    End Sub

End Class
