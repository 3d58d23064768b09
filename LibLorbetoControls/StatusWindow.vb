''' <summary>
''' Logs text lines onto the background bitmap of the Pic picture box instead of using a text
''' control. Print draws each line at a running vertical offset and wraps to the top once the offset
''' passes the bottom, so new lines overwrite the oldest ones. The bitmap is rebuilt to Pic's client
''' size before every Print and on every resize. The color and font overrides keep the brushes and
''' row height in step with the control, and drawing errors are swallowed.
''' </summary>
Public Class StatusWindow
    ''' <summary>
    ''' Pixel offset where the next line is drawn; the Single row height added to it is rounded to
    ''' whole pixels.
    ''' </summary>
    Private LocY As Integer = 0
    Private RowHeight As Single
    Private RowsVisible As Integer
    Private TextBrush As New SolidBrush(SystemColors.WindowText)
    Private BGBrush As New SolidBrush(SystemColors.Window)
    ''' <summary>
    ''' Keeps the resize handler from building a bitmap while InitializeComponent runs, before the
    ''' font and row height are set.
    ''' </summary>
    Private Initfinished As Boolean = False
    Public Sub New()
        InitializeComponent()
        Font = New Font("Segoe UI", 9)
        ForeColor = SystemColors.WindowText
        BackColor = SystemColors.Window
        RowHeight = Me.Font.GetHeight + 2
        Initfinished = True
    End Sub
    Public Overloads Property BackColor() As Color
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal Value As Color)
            MyBase.BackColor = Value
            ' Print reads the brush rather than BackColor, so the brush must be replaced for a new
            ' color to show.
            BGBrush = New SolidBrush(Value)
        End Set
    End Property
    Public Overloads Property ForeColor() As Color
        Get
            Return MyBase.ForeColor
        End Get
        Set(ByVal Value As Color)
            MyBase.ForeColor = Value
            TextBrush = New SolidBrush(Value)
        End Set
    End Property
    Public Overloads Property Font() As Font
        Get
            Return MyBase.Font
        End Get
        Set(ByVal Value As Font)
            MyBase.Font = Value
            ' Row spacing is the font's line height plus 2 pixels of gap.
            RowHeight = Font.GetHeight + 2
        End Set
    End Property

    Public Sub Print(ByVal strText As String)
        Try
            Me.CreateBackgroundIfNeeded()
            ' Wraps to the top when the next row would start at or below the bottom edge.
            If LocY >= Pic.ClientSize.Height Then LocY = 0

            Dim gfx As Graphics = Graphics.FromImage(Me.Pic.BackgroundImage)

            ' Blanks two rows, the new one and the next. With RowHeight 18 and LocY 36 it fills y
            ' 36 to 72, so a blank row separates the newest line from older text after a wrap.
            gfx.FillRectangle(BGBrush, 0, LocY, Pic.BackgroundImage.Width, RowHeight * 2)
            gfx.DrawString(strText, Me.Font, TextBrush, 2, LocY)
            gfx.Dispose()

            LocY += RowHeight
            ' The bitmap was changed in place, so the box must be redrawn to show the new line.
            Pic.Refresh()
        Catch ex As Exception ' no Problem if something fails
        End Try
    End Sub
    Public Sub clear()
        ' Only moves the write position back to the top; earlier text stays visible until it is
        ' overwritten.
        LocY = 0
    End Sub

    Private Sub PictureBox1_Resize(sender As Object, e As EventArgs) Handles Pic.Resize
        If Initfinished = True Then CreateBackgroundIfNeeded()
    End Sub
    Private Sub CreateBackgroundIfNeeded()
        Try
            Dim CreateNewBG As Boolean = False
            If Me.Pic.BackgroundImage Is Nothing Then CreateNewBG = True Else If Pic.BackgroundImage.Width <> Pic.ClientSize.Width Then CreateNewBG = True Else If Pic.BackgroundImage.Height <> Pic.ClientSize.Height Then CreateNewBG = True
            If CreateNewBG Then
                Dim OldBG As Image = Me.Pic.BackgroundImage
                Me.Pic.BackgroundImage = New Bitmap(Pic.ClientSize.Width, Pic.ClientSize.Height)
                ' The old image is disposed only after Pic holds the new one.
                If OldBG IsNot Nothing Then OldBG.Dispose()
            End If
            RowsVisible = Pic.BackgroundImage.Height / RowHeight
        Catch ex As Exception ' no Problem if something fails
            ' A zero client width or height makes the Bitmap constructor throw, so a small
            ' placeholder bitmap is used instead.
            Pic.BackgroundImage = New Bitmap(50, 50)
        End Try
    End Sub

    Private Sub Pic_Click(sender As Object, e As EventArgs) Handles Pic.Click

    End Sub
End Class
