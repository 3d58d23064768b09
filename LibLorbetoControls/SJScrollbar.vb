''' <summary>A three button scrollbar</summary>
''' <remarks>
''' Two arrow buttons and a thumb, drawn in ChannelColor and ThumbColor, vertical or horizontal.
''' The value rules follow SJScrollbarH: the highest reachable Value is RealMax.
''' </remarks>
Friend Class SJScrollbar

    ''' <summary>
    ''' Delay before the first repeat step while a button is held. After a tick that moves, the
    ''' timer switches to SubsequentRepeatInterval, so a held arrow steps once on press, again 120
    ''' ms later, then every 40 ms.
    ''' </summary>
    Private Const FirstRepeatInterval As Integer = 120
    Private Const SubsequentRepeatInterval As Integer = 40
    ''' <summary>
    ''' Lower bound on the thumb's pixel length. ThumbLength applies it after capping at the track
    ''' length, so on a track shorter than 16 pixels the minimum wins.
    ''' </summary>
    Private Const MinThumbLength As Integer = 16

    Private moOrientation As Orientation = Orientation.Vertical
    Private moChannelColor As Color = SystemColors.ControlLight
    Private moThumbColor As Color = SystemColors.ControlDark
    Private moLargeChange As Integer = 10
    Private moSmallChange As Integer = 1
    Private moMinimum As Integer = 0
    Private moMaximum As Integer = 100
    Private moValue As Integer = 0
    ''' <summary>
    ''' True from a press on the thumb until MouseUp or LostFocus; MouseMove drags only while it is
    ''' set.
    ''' </summary>
    Private moThumbHeld As Boolean = False
    ''' <summary>
    ''' Distance in pixels from the thumb's leading edge to the press point. MouseMove subtracts it
    ''' so the thumb keeps its grip offset instead of jumping its edge to the cursor.
    ''' </summary>
    Private nClickPoint As Integer

    Public Event Scroll As System.EventHandler
    Public Event ValueChanged As System.EventHandler
    Public Event KeyDownCustom(KeyValue As Keys)

    ''' <summary>
    ''' StartRepeatTimer loads RepeatAmount, RepeatDirection and RepeatType, and each Tick reads
    ''' them to step the value.
    ''' </summary>
    Private WithEvents TimerRepeat As New Timer
    Private RepeatAmount As Integer
    Private RepeatDirection As ArrowDirection
    Private RepeatType As ScrollEventType

    Public Sub New()
        InitializeComponent()
        ' Every shape depends on Width and Height, so ResizeRedraw repaints on resize, and double
        ' buffering covers OnPaint redrawing the whole client area.
        SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
        TimerRepeat.Interval = FirstRepeatInterval
    End Sub

    Public Property Orientation As Orientation
        Get
            Return moOrientation
        End Get
        Set(value As Orientation)
            moOrientation = value
            Invalidate()
        End Set
    End Property

    Public Property ChannelColor As Color
        Get
            Return moChannelColor
        End Get
        Set(value As Color)
            moChannelColor = value
            Invalidate()
        End Set
    End Property

    Public Property ThumbColor As Color
        Get
            Return moThumbColor
        End Get
        Set(value As Color)
            moThumbColor = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The bar's width in pixels. A value below 1 is ignored, so the designer's 0 keeps the size.
    ''' </summary>
    Public Property ScrollbarWidth As Integer
        Get
            Return Width
        End Get
        Set(value As Integer)
            If value > 0 Then Width = value
        End Set
    End Property

    Public Property ScrollbarHeight As Integer
        Get
            Return Height
        End Get
        Set(value As Integer)
            ' As with ScrollbarWidth, a height below 1 is ignored.
            If value > 0 Then Height = value
        End Set
    End Property

    Public Property LargeChange As Integer
        Get
            Return moLargeChange
        End Get
        Set(value As Integer)
            ' LargeChange sets the track-click step, the thumb's length and RealMax, so a change
            ' repaints.
            moLargeChange = value
            Invalidate()
        End Set
    End Property

    Public Property SmallChange As Integer
        Get
            Return moSmallChange
        End Get
        Set(value As Integer)
            moSmallChange = value
            Invalidate()
        End Set
    End Property

    Public Property Minimum As Integer
        Get
            Return moMinimum
        End Get
        Set(value As Integer)
            ' Changing Minimum or Maximum does not re-clamp the current Value.
            moMinimum = value
            Invalidate()
        End Set
    End Property

    Public Property Maximum As Integer
        Get
            Return moMaximum
        End Get
        Set(value As Integer)
            moMaximum = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Clamped to Minimum and RealMax. A change raises ValueChanged.
    ''' </summary>
    Public Property Value As Integer
        Get
            Return moValue
        End Get
        Set(value As Integer)
            ' RealMax is applied before Minimum, so when RealMax is below Minimum the result is
            ' Minimum. Example: Maximum 5, LargeChange 10, SmallChange 1 gives RealMax -4, so any
            ' value becomes -4 and then 0.
            If value > RealMax Then value = RealMax
            If value < Minimum Then value = Minimum
            ' Only a real change repaints and raises ValueChanged. PerformChange and MouseMove
            ' compare against the old value afterwards to decide whether to raise Scroll.
            If value <> moValue Then
                moValue = value
                Invalidate()
                RaiseEvent ValueChanged(Me, New EventArgs())
            End If
        End Set
    End Property

    ''' <summary>
    ''' The highest reachable Value. With the defaults it is 100 - (10 - 1) = 91.
    ''' </summary>
    Public ReadOnly Property RealMax As Integer
        Get
            Return (Maximum + SmallChange - LargeChange)
        End Get
    End Property

    Private ReadOnly Property Vertical As Boolean
        Get
            Return moOrientation = Orientation.Vertical
        End Get
    End Property

    ''' <summary>Arrow buttons are square, as long as the bar is thick.</summary>
    Private Function ArrowLength() As Integer
        If Vertical Then Return Width Else Return Height
    End Function

    Private Function TrackLength() As Integer
        Dim Full As Integer = If(Vertical, Height, Width)
        ' The track is the span between the two arrow squares; a 17 by 200 vertical bar has a 200
        ' - 34 = 166 pixel track.
        Return Full - 2 * ArrowLength()
    End Function

    Private Function ThumbLength() As Integer
        ' Guards the division below; a zero Maximum gives a zero-length thumb.
        If Maximum = 0 Then Return 0
        Dim Track As Integer = TrackLength()
        ' The thumb takes LargeChange's share of Maximum along the track. With the defaults and a
        ' 166 pixel track, 10 / 100 * 166 = 16.6, rounded to 17.
        Dim TL As Integer = CInt((LargeChange / Maximum) * Track)
        If TL > Track Then TL = Track
        If TL < MinThumbLength Then TL = MinThumbLength
        Return TL
    End Function

    Private Function PixelRange() As Integer
        ' How far the thumb's leading edge can travel. ThumbStart scales Value into this span and
        ' MouseMove scales back out of it.
        Return TrackLength() - ThumbLength()
    End Function

    ''' <summary>Thumb start from the start of the track, by the share of Value in the range.</summary>
    Private Function ThumbStart() As Integer
        Dim Range As Integer = RealMax - Minimum
        If Range <= 0 Then Return 0
        ' Example with the defaults and a 166 pixel track: range 91, pixel range 166 - 17 = 149,
        ' so Value 45 gives CInt(45 / 91 * 149) = CInt(73.68) = 74.
        Dim Start As Integer = CInt((moValue - Minimum) / Range * PixelRange())
        ' A Value below Minimum would give a negative start, which is held at the start of the
        ' track.
        If Start < 0 Then Start = 0
        Return Start
    End Function

    Private Function ThumbRect() As Rectangle
        If Vertical Then
            ' Inset one pixel on each side across the bar, and offset past the leading arrow along
            ' it.
            Return New Rectangle(1, ArrowLength() + ThumbStart(), Width - 2, ThumbLength())
        Else
            Return New Rectangle(ArrowLength() + ThumbStart(), 1, ThumbLength(), Height - 2)
        End If
    End Function

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim G As Graphics = e.Graphics
        Using ChannelBrush As New SolidBrush(moChannelColor), ThumbBrush As New SolidBrush(moThumbColor)
            ' The channel fills the whole client area first; the arrows and thumb are then drawn
            ' over it in ThumbColor.
            G.FillRectangle(ChannelBrush, ClientRectangle)
            Dim A As Integer = ArrowLength()
            Dim Full As Integer = If(Vertical, Height, Width)
            ' Mid and Q are the centre and quarter of the arrow square, so each triangle spans its
            ' middle half. For A = 16 the up arrow is (8,4), (12,12), (4,12).
            Dim Mid As Single = A / 2.0F
            Dim Q As Single = A / 4.0F
            G.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            If Vertical Then
                G.FillPolygon(ThumbBrush, {New PointF(Mid, Q), New PointF(A - Q, A - Q), New PointF(Q, A - Q)})
                ' The trailing arrow is the same triangle placed in the last A pixels of the bar,
                ' pointing the other way.
                G.FillPolygon(ThumbBrush, {New PointF(Q, Full - A + Q), New PointF(A - Q, Full - A + Q), New PointF(Mid, Full - Q)})
            Else
                G.FillPolygon(ThumbBrush, {New PointF(Q, Mid), New PointF(A - Q, Q), New PointF(A - Q, A - Q)})
                G.FillPolygon(ThumbBrush, {New PointF(Full - A + Q, Q), New PointF(Full - Q, Mid), New PointF(Full - A + Q, A - Q)})
            End If
            ' The thumb is drawn only when there is a range to scroll, matching the guard in
            ' MouseDown.
            If RealMax > Minimum Then
                G.FillRectangle(ThumbBrush, ThumbRect())
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Steps the value; True only when it moved, so repeating stops at either end.
    ''' </summary>
    Private Function PerformChange(Dir As ArrowDirection, ScrollAmount As Integer, EventType As ScrollEventType) As Boolean
        Dim OldVal As Integer = moValue
        Dim NewVal As Integer = moValue
        ' Left and Up lower the value; every other direction raises it.
        If Dir = ArrowDirection.Left Or Dir = ArrowDirection.Up Then
            NewVal -= ScrollAmount
        Else
            NewVal += ScrollAmount
        End If
        ' Going through the Value setter clamps the step and raises ValueChanged before Scroll.
        Value = NewVal
        ' The comparison runs after clamping, so a step blocked at either end raises no Scroll and
        ' returns False.
        If OldVal <> moValue Then
            RaiseEvent Scroll(Me, New ScrollEventArgs(EventType, OldVal, moValue, If(Vertical, ScrollOrientation.VerticalScroll, ScrollOrientation.HorizontalScroll)))
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' One LargeChange step, towards the end when Forward is True.
    ''' </summary>
    Public Sub DoLargeScroll(Forward As Boolean)
        If Forward Then
            PerformChange(If(Vertical, ArrowDirection.Down, ArrowDirection.Right), LargeChange, ScrollEventType.LargeIncrement)
        Else
            PerformChange(If(Vertical, ArrowDirection.Up, ArrowDirection.Left), LargeChange, ScrollEventType.LargeDecrement)
        End If
    End Sub

    ''' <summary>
    ''' Steps ScrollAmount every tick until StopRepeatTimer or an end is reached. With KeepRunning,
    ''' a call while the timer runs in the same direction leaves it running, so repeated calls
    ''' (as from DragOver) do not hold it at the first delay.
    ''' </summary>
    Public Sub StartRepeatTimer(Dir As ArrowDirection, EventType As ScrollEventType, ScrollAmount As Integer, KeepRunning As Boolean)
        ' With KeepRunning, a same-direction call while the timer runs returns early. Otherwise
        ' the interval goes back to the first delay and all repeat state is replaced.
        If KeepRunning AndAlso TimerRepeat.Enabled AndAlso RepeatDirection = Dir Then Exit Sub
        TimerRepeat.Interval = FirstRepeatInterval
        RepeatAmount = ScrollAmount
        RepeatDirection = Dir
        RepeatType = EventType
        TimerRepeat.Start()
    End Sub

    Public Sub StopRepeatTimer()
        TimerRepeat.Stop()
    End Sub

    Private Sub TimerRepeat_Tick(sender As Object, e As EventArgs) Handles TimerRepeat.Tick
        ' A tick that cannot move stops the timer; a tick that moves shortens the interval for the
        ' ticks after it.
        If PerformChange(RepeatDirection, RepeatAmount, RepeatType) = False Then
            TimerRepeat.Stop()
        Else
            TimerRepeat.Interval = SubsequentRepeatInterval
        End If
    End Sub

    Private Sub SJScrollbar_MouseDown(sender As Object, e As MouseEventArgs) Handles Me.MouseDown
        If e.Button <> MouseButtons.Left Then Exit Sub
        ' Pos is the press position along the bar's long axis.
        Dim Pos As Integer = If(Vertical, e.Y, e.X)
        Dim A As Integer = ArrowLength()
        Dim Full As Integer = If(Vertical, Height, Width)
        Dim Thumb As Rectangle = ThumbRect()
        Dim ThumbFrom As Integer = If(Vertical, Thumb.Top, Thumb.Left)
        Dim Back As ArrowDirection = If(Vertical, ArrowDirection.Up, ArrowDirection.Left)
        Dim Fore As ArrowDirection = If(Vertical, ArrowDirection.Down, ArrowDirection.Right)
        ' Arrow and track clicks are ignored when there is no range to scroll.
        If RealMax <= Minimum Then Exit Sub
        ' The thumb is tested first. Otherwise Pos picks, in order: the leading arrow, the
        ' trailing arrow, the track before the thumb, or the track after it.
        If Thumb.Contains(e.Location) Then
            ' The offset of the press inside the thumb, kept while dragging.
            nClickPoint = Pos - ThumbFrom
            moThumbHeld = True
        ElseIf Pos < A Then
            ' Each branch steps once at once and starts repeating only if that step moved, so a
            ' press at an end does nothing more.
            If PerformChange(Back, SmallChange, ScrollEventType.SmallDecrement) Then StartRepeatTimer(Back, ScrollEventType.SmallDecrement, SmallChange, False)
        ElseIf Pos >= Full - A Then
            If PerformChange(Fore, SmallChange, ScrollEventType.SmallIncrement) Then StartRepeatTimer(Fore, ScrollEventType.SmallIncrement, SmallChange, False)
        ElseIf Pos < ThumbFrom Then
            If PerformChange(Back, LargeChange, ScrollEventType.LargeDecrement) Then StartRepeatTimer(Back, ScrollEventType.LargeDecrement, LargeChange, False)
        Else
            If PerformChange(Fore, LargeChange, ScrollEventType.LargeIncrement) Then StartRepeatTimer(Fore, ScrollEventType.LargeIncrement, LargeChange, False)
        End If
    End Sub

    Private Sub SJScrollbar_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove
        If Not moThumbHeld Then Exit Sub
        ' A pixel range of zero or less means the thumb fills the track, so no position can be
        ' mapped to a value.
        Dim Range As Integer = PixelRange()
        If Range <= 0 Then Exit Sub
        ' Pixels map back to a value, the reverse of ThumbStart.
        Dim NewStart As Integer = If(Vertical, e.Y, e.X) - ArrowLength() - nClickPoint
        If NewStart < 0 Then NewStart = 0
        If NewStart > Range Then NewStart = Range
        Dim OldVal As Integer = moValue
        ' Example with the defaults and pixel range 149: NewStart 74 gives 0 + CInt(74 / 149 * 91)
        ' = CInt(45.19) = 45, reversing ThumbStart's example.
        Value = Minimum + CInt(NewStart / Range * (RealMax - Minimum))
        If OldVal <> moValue Then
            ' Drag steps are reported as ThumbTrack, and only when the value changed.
            RaiseEvent Scroll(Me, New ScrollEventArgs(ScrollEventType.ThumbTrack, OldVal, moValue, If(Vertical, ScrollOrientation.VerticalScroll, ScrollOrientation.HorizontalScroll)))
        End If
    End Sub

    Private Sub SJScrollbar_MouseUp(sender As Object, e As MouseEventArgs) Handles Me.MouseUp
        ' Releasing ends both a thumb drag and any arrow or track repeat.
        moThumbHeld = False
        TimerRepeat.Stop()
    End Sub

    Private Sub SJScrollbar_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
        ' Losing focus ends drag and repeat the same way MouseUp does.
        moThumbHeld = False
        TimerRepeat.Stop()
    End Sub

    Private Sub SJScrollbar_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Only the key code is passed on; keys do not scroll the bar here.
        RaiseEvent KeyDownCustom(e.KeyCode)
    End Sub

End Class
