' Draws onto PictureBox, Panel and Bitmap surfaces: it clears them, centres text, and copies
' images with scaling. The font given at construction, or replaced by ChangeFont, supplies the
' family, style and unit for the PictureBox text overload, while the Bitmap overload takes its
' font with each call. Each call creates and disposes its own Graphics, so no drawing state is
' kept between calls.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Public Class clsDraw

    ''' <summary>
    ''' Template font. PictureBox PrintDeadCenter reuses only its family, style and unit, and
    ''' overrides its size on every call.
    ''' </summary>
    Dim vbFont As Font
    Public Sub New(ByVal InterfaceFont As Font)
        vbFont = InterfaceFont
    End Sub

    Public Sub New(ByVal FontName As String, ByVal FontSize As Integer)
        vbFont = New Font(FontName, FontSize)
    End Sub

    Public Sub ChangeFont(ByVal NewFont As Font)
        vbFont = NewFont
    End Sub

    Public Sub Cls(ByVal Pic1 As PictureBox)
        Dim g As Graphics

        ' CreateGraphics draws on the control's current screen surface, not into Pic1.Image, so
        ' the cleared area is not kept in the image.
        g = Pic1.CreateGraphics
        g.Clear(Pic1.BackColor)
        g.Dispose()
    End Sub

    Public Sub Cls(ByVal Panel1 As Panel)
        Dim g As Graphics

        g = Panel1.CreateGraphics
        g.Clear(Panel1.BackColor)
        g.Dispose()
    End Sub

    Public Sub Cls(ByVal G As Graphics, ByVal Colour As Color)
        G.Clear(Colour)
    End Sub

    ''' <summary>
    ''' Renders into Pic1.Image, creating a bitmap of client size if none exists, so the text
    ''' persists; it then invalidates the box to show it. A YPos of 0 means centre vertically.
    ''' Example: a 200x50 box and text measuring 80x20 give X=(200-80)/2=60 and Y=(50-20-4)/2=13.
    ''' Exceptions are swallowed, and Finally disposes the font and brush.
    ''' </summary>
    Public Sub PrintDeadCenter(ByVal Pic1 As PictureBox, ByVal TextString As String, ByVal ClearFirst As Boolean, ByVal FontSize As Single, ByVal TextColour As Color, Optional ByVal YPos As Integer = 0)
        Dim X As Single
        Dim Y As Single

        Dim g As Graphics = Nothing
        Dim TextSize As SizeF
        Dim TextBrush As New SolidBrush(TextColour)
        Dim TextFont As Font = Nothing

        Try
            TextFont = New Font(vbFont.FontFamily, FontSize, vbFont.Style, vbFont.Unit)

            If Pic1.Image Is Nothing Then
                Pic1.Image = New Bitmap(Pic1.ClientRectangle.Width, Pic1.ClientRectangle.Height)
            End If
            g = Graphics.FromImage(Pic1.Image)

            TextSize = g.MeasureString(TextString, TextFont)

            g.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit

            g.SmoothingMode = SmoothingMode.HighQuality
            If ClearFirst Then g.Clear(Pic1.BackColor)
            X = (Pic1.Width - TextSize.Width) / 2
            If YPos = 0 Then
                Y = (Pic1.Height - TextSize.Height - 4) / 2
            Else
                Y = YPos
            End If
            g.DrawString(TextString, TextFont, TextBrush, X, Y)
            g.Dispose()
            ' Cleared after disposal so the Finally block does not dispose it a second time.
            g = Nothing
            Pic1.Invalidate()
        Catch ex As Exception
        Finally
            If g IsNot Nothing Then g.Dispose()
            If TextFont IsNot Nothing Then TextFont.Dispose()
            TextBrush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Measures and draws with TextRenderer rather than Graphics.DrawString, so measurement and
    ''' drawing use the same engine. Here the centring sentinel is -1, so a YPos of 0 puts the text
    ''' at the very top. Errors are ignored, and nothing is invalidated, so the caller must show B.
    ''' </summary>
    Public Sub PrintDeadCenter(ByVal B As Bitmap, ByVal [Font] As Font, ByVal TextString As String, ByVal TextColour As Color, Optional ByVal YPos As Integer = -1)
        Dim X As Single
        Dim Y As Single

        Dim g As Graphics
        Dim TextSize As Size

        Try

            g = Graphics.FromImage(B)

            g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit

            g.SmoothingMode = SmoothingMode.HighQuality

            TextSize = TextRenderer.MeasureText(TextString, [Font])
            X = (B.Width - TextSize.Width) / 2
            If YPos = -1 Then
                Y = (B.Height - TextSize.Height - 4) / 2
            Else
                Y = YPos
            End If
            ' CInt rounds X and Y to whole pixels, so an odd leftover width can shift the text by
            ' half a pixel.
            TextRenderer.DrawText(g, TextString, [Font], New Point(CInt(X), CInt(Y)), TextColour)
            g.Dispose()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Scales the source rectangle of SourcePic.Image into the destination rectangle on DestPic's
    ''' screen surface; when the sizes differ the image is stretched or shrunk. As with Cls, the
    ''' result is not stored in DestPic.Image.
    ''' </summary>
    Public Sub StretchBlt(ByVal SourcePic As PictureBox, ByVal SourceX As Integer, ByVal SourceY As Integer, ByVal SourceWidth As Integer, ByVal SourceHeight As Integer, ByRef DestPic As PictureBox, ByVal DestX As Integer, ByVal DestY As Integer, ByVal DestWidth As Integer, ByVal DestHeight As Integer)
        Dim g As Graphics

        g = DestPic.CreateGraphics
        g.DrawImage(SourcePic.Image, New Rectangle(DestX, DestY, DestWidth, DestHeight), New Rectangle(SourceX, SourceY, SourceWidth, SourceHeight), GraphicsUnit.Pixel)
        g.Dispose()
    End Sub
End Class
