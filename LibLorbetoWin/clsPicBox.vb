' Gives a PictureBox a cursor-based text and drawing surface in the style of a classic form: all
' output goes to an in-memory bitmap shown as the box's Image. The constructor builds the bitmap
' and its Graphics, and Print, PrintCentered and Line all draw through that Graphics. Print moves
' the CurrentX/CurrentY cursor using LineSpacing, which the Font setter recomputes, so font
' changes also change line height.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

Public Class clsPicBox
    'To allow PictureBox to print something like a form you can print to (same methods as Form has)

    Private PictureBox1 As New PictureBox
    Private cDraw As clsDraw
    Private G As Graphics
    Private B As Bitmap

    Private mvarFont As Font
    Private mvarBrush As SolidBrush
    Private mvarDrawWidth As Integer = 1
    Private mvarForeColor As Color = SystemColors.WindowText
    Private mvarBackColor As Color = SystemColors.Window
    Private mvarFillColor As Color = Color.Blue
    ''' <summary>
    ''' Pixels added to CurrentY per new line; kept in step with the font by the Font setter.
    ''' </summary>
    Private LineSpacing As Integer

    Public ReadOnly Property PictureBox As PictureBox
        Get
            PictureBox = PictureBox1
        End Get
    End Property


    Public Sub New(ByRef PicBox As PictureBox)
        Me.New(PicBox, SystemColors.Window)
    End Sub

    ''' <summary>
    ''' Order matters: the bitmap must exist before Graphics.FromImage, and Font must be assigned
    ''' before clsDraw receives mvarFont and before any Print relies on LineSpacing.
    ''' </summary>
    Public Sub New(ByRef PicBox As PictureBox, BackgroundColour As Color)
        PictureBox1 = PicBox
        CreateB()
        G = Graphics.FromImage(B)
        G.CompositingQuality = CompositingQuality.HighQuality
        G.TextRenderingHint = TextRenderingHint.ClearTypeGridFit
        G.Clear(BackgroundColour)
        PicBox.Image = B
        ' A regular-style copy of the box's own font; assigning through the property also sets
        ' LineSpacing.
        Font = New Font(PicBox.Font, FontStyle.Regular)
        cDraw = New clsDraw(mvarFont)
        mvarBrush = New SolidBrush(mvarForeColor)
    End Sub

    Public Sub SuspendLayout()
        PictureBox1.Image = B
    End Sub

    Public Sub ResumeLayout()
        PictureBox1.Image = B
    End Sub


    ''' <summary>
    ''' Font objects cannot be changed in place, so every style change builds a new Font from the
    ''' current one.
    ''' </summary>
    Public Property Fontstyle As FontStyle
        Get
            Fontstyle = Font.Style
        End Get
        Set(value As FontStyle)
            Font = New Font(Font, value)
        End Set
    End Property

    Public Property FontBold As Boolean
        Get
            If Font.Bold Then
                FontBold = True
            Else
                FontBold = False
            End If
        End Get
        Set(value As Boolean)
            If value Then
                ' Style is a set of bit flags: Or adds Bold and And Not removes it, leaving italic
                ' and underline as they were.
                Font = New Font(Font, Font.Style Or FontStyle.Bold)
            Else
                Font = New Font(Font, Font.Style And Not FontStyle.Bold)
            End If
        End Set
    End Property

    Public Property FontName As String
        Get
            FontName = Font.Name
        End Get
        Set(value As String)
            ' Built from name and size only, so any bold, italic or underline resets to regular.
            Font = New Font(value, Font.Size)
        End Set
    End Property

    Public Property FontSize As Single
        Get
            FontSize = Font.SizeInPoints
        End Get
        Set(value As Single)
            ' Size changes likewise reset the style; the getter reports SizeInPoints.
            Font = New Font(Font.Name, value)
        End Set
    End Property

    Public Property FontItalic As Boolean
        Get
            If Font.Italic Then
                FontItalic = True
            Else
                FontItalic = False
            End If
        End Get
        Set(value As Boolean)
            If value Then
                Font = New Font(Font, Font.Style Or FontStyle.Italic)
            Else
                Font = New Font(Font, Font.Style And Not FontStyle.Italic)
            End If
        End Set
    End Property

    Public Property FontUnderline As Boolean
        Get
            If Font.Underline Then
                FontUnderline = True
            Else
                FontUnderline = False
            End If
        End Get
        Set(value As Boolean)
            If value Then
                Font = New Font(Font, Font.Style Or FontStyle.Underline)
            Else
                Font = New Font(Font, Font.Style And Not FontStyle.Underline)
            End If
        End Set
    End Property


    Public Property ForeColor As Color
        Get
            ForeColor = mvarForeColor
        End Get
        Set(value As Color)
            mvarForeColor = value
            ' Print always draws with mvarBrush, so text colour follows this setter; the old brush
            ' is disposed first.
            If mvarBrush IsNot Nothing Then mvarBrush.Dispose()
            mvarBrush = New SolidBrush(mvarForeColor)
        End Set
    End Property

    Public Property Backcolor As Color
        Get
            Backcolor = mvarBackColor
        End Get
        Set(value As Color)
            mvarBackColor = value
            ' Clearing fills the whole bitmap, so setting the background erases everything drawn
            ' so far.
            G.Clear(mvarBackColor)
        End Set
    End Property

    Public Property FillColor As Color
        Get
            FillColor = mvarFillColor
        End Get
        Set(value As Color)
            mvarFillColor = value
        End Set
    End Property

    Public Property Font As Font
        Get
            Font = mvarFont
        End Get
        Set(value As Font)
            mvarFont = value
            ' Example: an 8.25 pt font gives 16.5, which converts to the integer 16 pixels per
            ' line.
            LineSpacing = mvarFont.SizeInPoints * 2
        End Set
    End Property


    Private mvarCurrentY As Integer = 0
    Public Property CurrentX As Integer
        Get
            CurrentX = mvarCurrentX
        End Get
        Set(value As Integer)
            mvarCurrentX = value
        End Set
    End Property

    Public Property CurrentY As Integer
        Get
            CurrentY = mvarCurrentY
        End Get
        Set(value As Integer)
            mvarCurrentY = value
        End Set
    End Property

    Public Property DrawWidth As Integer
        Get
            DrawWidth = mvarDrawWidth
        End Get
        Set(value As Integer)
            mvarDrawWidth = value
        End Set
    End Property

    Private mvarCurrentX As Integer = 0

    ''' <summary>
    ''' A fresh bitmap at the box's current size replaces the old one, so a resized box gets a
    ''' matching surface, and a new Graphics is bound to it. The new bitmap is not filled with
    ''' Backcolor, and CurrentX and CurrentY keep their values.
    ''' </summary>
    Public Sub Cls()
        CreateB()
        G.Dispose()
        G = Graphics.FromImage(B)
        G.CompositingQuality = CompositingQuality.HighQuality
        PictureBox1.Image = B
    End Sub


    Public ReadOnly Property Width As Integer
        Get
            Width = PictureBox1.Width
        End Get
    End Property

    Public ReadOnly Property Height As Integer
        Get
            Height = PictureBox1.Height
        End Get
    End Property

    ''' <summary>
    ''' Draws nothing; only the cursor moves back to the left edge and down one LineSpacing.
    ''' </summary>
    Public Sub Print()
        Print("", False)
    End Sub

    ''' <summary>
    ''' Bold is switched off afterwards whatever its earlier state.
    ''' </summary>
    Public Sub PrintBold(TextToPrint As String, Optional SuppressNewline As Boolean = False)
        FontBold = True
        Print(TextToPrint, SuppressNewline)
        FontBold = False
    End Sub

    ''' <summary>
    ''' The previous ForeColor is restored, so only this text takes the colour.
    ''' </summary>
    Public Sub PrintInColour(TextToPrint As String, Colour As Color, Optional SuppressNewline As Boolean = False)
        Dim SaveFore As Color = ForeColor
        ForeColor = Colour
        Print(TextToPrint, SuppressNewline)
        ForeColor = SaveFore
    End Sub

    ''' <summary>
    ''' A trailing semicolon acts like SuppressNewline and is not drawn. Example: Print("Total;")
    ''' draws Total and moves CurrentX right by its measured width, so the next call continues the
    ''' line; Print("Total") returns X to 0 and moves Y down by LineSpacing.
    ''' </summary>
    Public Sub Print(TextToPrint As String, Optional SuppressNewline As Boolean = False)
        Dim bNewline As Boolean
        If SuppressNewline Then
            bNewline = False
        Else
            If TextToPrint.EndsWith(";") Then
                TextToPrint = TextToPrint.Substring(0, TextToPrint.Length - 1)
                bNewline = False
            Else
                bNewline = True
            End If
        End If
        Try
            G.TextRenderingHint = TextRenderingHint.ClearTypeGridFit
            G.SmoothingMode = SmoothingMode.HighQuality
            G.DrawString(TextToPrint, mvarFont, mvarBrush, CurrentX, CurrentY)
            If bNewline Then
                mvarCurrentX = 0
                mvarCurrentY += LineSpacing
            Else
                ' Adding the Single width to the integer cursor rounds to whole pixels; a failed
                ' measure returns 0 and leaves X unchanged.
                mvarCurrentX += TextWidth(TextToPrint)
            End If
        Catch ex As Exception
            Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
        End Try
    End Sub

    Public Sub PrintCentered(TextToPrint As String)
        Try
            ' Example: a 400-pixel box and 100-pixel text put X at 150. Text wider than the box
            ' gives a negative X and is cut off at both edges.
            CurrentX = CInt((Width - TextWidth(TextToPrint)) / 2)
            G.TextRenderingHint = TextRenderingHint.ClearTypeGridFit
            G.SmoothingMode = SmoothingMode.HighQuality
            G.DrawString(TextToPrint, mvarFont, mvarBrush, CurrentX, CurrentY)
            mvarCurrentX = 0
            mvarCurrentY += LineSpacing
        Catch ex As Exception
            Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
        End Try
    End Sub

    Public Function TextWidth(StringOfText As String) As Single
        Try
            ' Measures with the same Graphics and font that Print draws with, so widths match the
            ' drawn text.
            TextWidth = G.MeasureString(StringOfText, Font).Width
        Catch ex As Exception
            Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
            TextWidth = 0
        End Try
    End Function

    Public Function TextHeight(StringOfText As String) As Single
        Try
            TextHeight = G.MeasureString(StringOfText, Font).Height
        Catch ex As Exception
            Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
            TextHeight = 0
        End Try
    End Function


    ''' <summary>
    ''' Box draws an outline in LineColour; Filled only applies when Box is False and paints in
    ''' FillColor, ignoring LineColour; otherwise a straight line is drawn. Rectangles are X2-X1 by
    ''' Y2-Y1, so (10,10,50,30) covers 40 by 20 pixels.
    ''' </summary>
    Public Sub Line(X1 As Integer, Y1 As Integer, X2 As Integer, Y2 As Integer, LineColour As Color, Optional Box As Boolean = False, Optional Filled As Boolean = False)
        Try
            If Box Then
                Using P As New Pen(LineColour)
                    G.DrawRectangle(P, X1, Y1, X2 - X1, Y2 - Y1)
                End Using
            Else
                If Filled Then
                    Using FB As New SolidBrush(mvarFillColor)
                        G.FillRectangle(FB, X1, Y1, X2 - X1, Y2 - Y1)
                    End Using
                Else
                    Using P As New Pen(LineColour)
                        G.DrawLine(P, X1, Y1, X2, Y2)
                    End Using
                End If
            End If
        Catch ex As Exception
            Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
        End Try
    End Sub


    Private mvarDrawStyle As Integer
    Public Property DrawStyle As Integer
        Get
            DrawStyle = mvarDrawStyle
        End Get
        Set(value As Integer)
            mvarDrawStyle = value
        End Set
    End Property


    Private mvarDrawMode As Integer
    Public Property DrawMode As Integer
        Get
            DrawMode = mvarDrawMode
        End Get
        Set(value As Integer)
            mvarDrawMode = value
        End Set
    End Property


    Private mvarFillStyle As Integer
    Public Property FillStyle As Integer
        Get
            FillStyle = mvarFillStyle
        End Get
        Set(value As Integer)
            mvarFillStyle = value
        End Set
    End Property


    Private Sub CreateB()
        Try
            ' A Bitmap cannot have zero width or height, so a box not yet laid out gets a 1x1
            ' bitmap instead.
            If PictureBox1.Height = 0 Or PictureBox1.Width = 0 Then
                B = New Bitmap(1, 1)
            Else
                B = New Bitmap(PictureBox1.Width, PictureBox1.Height)
            End If
        Catch ex As Exception
            Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
        End Try
    End Sub
End Class
