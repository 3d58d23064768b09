' Draws a skinned horizontal scrollbar and turns mouse input into a clamped integer value.
' Painting lays down the left arrow, a channel, a thumb built from five images, the right arrow
' and a translucent tint over everything. A mouse press is hit-tested against the thumb, both
' arrows and the track on either side of the thumb. Arrow and track presses go through
' PerformChange, which clamps the value, places the thumb via SetThumbLeft and raises ValueChanged
' and Scroll, while a repeat timer keeps calling it until the value stops moving. Dragging maps
' pointer pixels back to a value in MoveThumb, and a designer class limits which edges can be
' resized.
Imports System.ComponentModel
Imports System.Windows.Forms.Design

Namespace CustomControls
''' <summary>
''' The designer attribute makes the forms designer consult ScrollbarControlDesignerH, which allows
''' only horizontal resizing while AutoSize is on.
''' </summary>
<System.ComponentModel.Designer(GetType(ScrollbarControlDesignerH))>
Public Class SJScrollbarH
	Inherits System.Windows.Forms.UserControl

	Private DebugOutput As Boolean

	Public Event KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs)

	Private Const FirstRepeatInterval As Integer = 120	'This is literally the first interval if you want to reduce or increase the initial delay
	''' <summary>
	''' Delay between repeats once the first repeat has fired; TimerRepeat_Tick switches to it.
	''' </summary>
	Private Const SubsequentRepeatInterval As Integer = 40
	''' <summary>
	''' Smallest thumb width in pixels; CalcThumbWidth applies it after capping at the track width,
	''' so it wins on very narrow tracks.
	''' </summary>
	Private Const MinThumbWidth As Integer = 56
	Private DefaultChannelColor As Color = Color.FromArgb(90,90,90)

	''' <summary>
	''' Translucent overlay brush painted last in OnPaint; it stays built from Color.Empty until
	''' SetBarBG calls SetupBrushTint.
	''' </summary>
	Private ThumbBrush As New SolidBrush(Color.Empty)

#Region "Properties"
Protected moChannelColor As Color = Color.Empty

	Protected moRightArrowImage As Image = Nothing
	Protected moLeftArrowImage As Image = Nothing
	Protected moThumbLeftImage As Image = Nothing
	Protected moThumbLeftSpanImage As Image = Nothing
	Protected moThumbRightImage As Image = Nothing
	Protected moThumbRightSpanImage As Image = Nothing
	Protected moThumbMiddleImage As Image = Nothing
	''' <summary>
	''' With these defaults the selectable range is 0 to 91, since GetRealRange subtracts
	''' LargeChange minus SmallChange from Maximum.
	''' </summary>
	Protected moLargeChange As Integer = 10
	Protected moSmallChange As Integer = 1
	Protected moMinimum As Integer = 0
	Protected moMaximum As Integer = 100
	Private UserMin As Integer = moMinimum
	Private UserMax As Integer = moMaximum
	Protected moValue As Integer = 0
	''' <summary>
	''' Distance in pixels from the thumb's left edge to where it was grabbed, so a drag keeps that
	''' same point under the pointer.
	''' </summary>
	Private nClickPoint As Integer
	''' <summary>
	''' Thumb's left edge in pixels, measured from the end of the left arrow rather than the
	''' control's edge; OnPaint and the hit tests add LeftArrowImage.Width.
	''' </summary>
	Protected moThumbLeft As Integer = 0

	Protected moAutoSize As Boolean = False

	''' <summary>
	''' Set only when a press lands on the thumb; MoveThumb ignores pointer movement unless it is
	''' set, and MouseUp clears it.
	''' </summary>
	Private moThumbHeld As Boolean = False
	Private moThumbDragging As Boolean = False

	Public Event Scroll As System.EventHandler
	Public Event ValueChanged As System.EventHandler

	''' <summary>
	''' Drives auto-repeat for held arrow and track presses; RepeatAmount and RepeatDirection hold
	''' what each tick applies.
	''' </summary>
	WithEvents TimerRepeat As New Timer

	Private RepeatAmount As Integer
	Private RepeatDirection As ArrowDirection
#End Region


	''' <summary>
	''' Sizes the thumb in proportion to LargeChange over Maximum. With the defaults 10 and 100 and
	''' a 300-pixel track it gives 30, which the floor then raises to 56; a result above the track
	''' width is cut to the track width first.
	''' </summary>
	Private Function CalcThumbWidth() As Integer

		' Avoids dividing by a zero Maximum.
		If Maximum = 0 Then Return 0

		Dim TrackWidth As Integer = GetTrackWidth()

		' The / operator divides as Double, so the fraction is not truncated to zero; the product
		' is rounded when stored in the Integer.
		Dim tw As Integer = ((LargeChange / Maximum) * TrackWidth)

		If tw > TrackWidth Then
			tw = TrackWidth
		End If

		If tw < MinThumbWidth Then tw = MinThumbWidth

		Return tw
	End Function

	''' <summary>
	''' Unlike the ChannelColor setter, this also rebuilds the tint brush from the new color and
	''' repaints.
	''' </summary>
	Public Sub SetBarBG(NewBG As Color)
		moChannelColor = NewBG

		SetupBrushTint

		Invalidate()
	End Sub

	''' <summary>
	''' Loads the bundled arrow and thumb images so every image property holds an image before the
	''' first paint.
	''' </summary>
	Public Sub New()

		' This call is required by the designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.

		Me.SetStyle(ControlStyles.ResizeRedraw, True)
		' Painting only in WM_PAINT plus double buffering keeps the layered drawing in OnPaint
		' from flickering.
		Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
		Me.SetStyle(ControlStyles.DoubleBuffer, True)

		moChannelColor = DefaultChannelColor

		LeftArrowImage = My.Resources.leftarrow
		RightArrowImage = My.Resources.rightarrow

		ThumbRightImage = My.Resources.thumbsideR
		ThumbRightSpanImage = My.Resources.thumbspanR

		ThumbLeftImage = My.Resources.thumbsideL
		ThumbLeftSpanImage = My.Resources.thumbspanL

		ThumbMiddleImage = My.Resources.thumbmiddleLR

		' Height follows the arrow image, and MinimumSize leaves room for both arrows and a thumb
		' computed from the width the control has at this point.
		Height = LeftArrowImage.Height
		MinimumSize = New Size(LeftArrowImage.Width + RightArrowImage.Width + CalcThumbWidth(), LeftArrowImage.Height)

		' The timer is not started here; StartRepeatTimer starts it on a press.
		TimerRepeat.Interval = FirstRepeatInterval
	End Sub

#Region "Properties"

	''' <summary>
	''' Page step for track presses and the thumb's share of the track. The setter only repaints, so
	''' moThumbLeft keeps its pixel position until the value next changes.
	''' </summary>
	<System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always), System.ComponentModel.Browsable(True),
		System.ComponentModel.DefaultValueAttribute(False), System.ComponentModel.CategoryAttribute("Behavior"),
		System.ComponentModel.DescriptionAttribute("LargeChange")>
	Public Property LargeChange As Integer
		Get
			Return moLargeChange
		End Get
		Set(value As Integer)
			moLargeChange = value
			Invalidate()
		End Set
	End Property


	''' <summary>
	''' Step used by arrow presses; it also enters GetRealRange, raising the top selectable value by
	''' the same amount.
	''' </summary>
	<System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always), System.ComponentModel.Browsable(True),
		System.ComponentModel.DefaultValueAttribute(False), System.ComponentModel.CategoryAttribute("Behavior"),
		System.ComponentModel.DescriptionAttribute("SmallChange")>
	Public Property SmallChange As Integer
		Get
			Return moSmallChange
		End Get
		Set(value As Integer)
			moSmallChange = value
			Invalidate()
		End Set
	End Property


	<System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always), System.ComponentModel.Browsable(True),
		System.ComponentModel.DefaultValueAttribute(False), System.ComponentModel.CategoryAttribute("Behavior"),
		System.ComponentModel.DescriptionAttribute("Minimum")>
	Public Property Minimum As Integer
		Get
			Return moMinimum
		End Get
		Set(value As Integer)
			moMinimum = value
			UserMin = value
			Invalidate()
		End Set
	End Property


	''' <summary>
	''' Value itself never reaches this; the top value is Maximum minus LargeChange plus
	''' SmallChange. A zero Maximum makes CalcThumbWidth return 0.
	''' </summary>
	<System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always), System.ComponentModel.Browsable(True),
		System.ComponentModel.DefaultValueAttribute(False), System.ComponentModel.CategoryAttribute("Behavior"),
		System.ComponentModel.DescriptionAttribute("Maximum")>
	Public Property Maximum As Integer
		Get
			Return moMaximum
		End Get
		Set(value As Integer)
			moMaximum = value
			UserMax = value
			Invalidate()
		End Set
	End Property


	''' <summary>
	''' Clamps into Minimum through GetRealRange and moves the thumb, but raises neither
	''' ValueChanged nor Scroll; only the press, repeat and drag paths raise them.
	''' </summary>
	<System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always), System.ComponentModel.Browsable(True),
		System.ComponentModel.DefaultValueAttribute(False), System.ComponentModel.CategoryAttribute("Behavior"),
		System.ComponentModel.DescriptionAttribute("Value")>
	Public Property Value As Integer
		Get
			Return moValue
		End Get
		Set(value As Integer)
			If value < Minimum Then
				value = Minimum
			ElseIf value > GetRealRange() Then
				value = GetRealRange()
			End If
			moValue = value

			'Need to reposition thumb here!
			SetThumbLeft()

			Invalidate()
		End Set
	End Property


	''' <summary>
	''' Stores the color only; the channel picks it up on the next paint, and the tint brush is
	''' rebuilt only through SetBarBG.
	''' </summary>
	<System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always), System.ComponentModel.Browsable(True),
		System.ComponentModel.DefaultValueAttribute(False), System.ComponentModel.CategoryAttribute("Skin"),
		System.ComponentModel.DescriptionAttribute("Channel Color")>
	Public Property ChannelColor As Color
		Get
			Return moChannelColor
		End Get
		Set(value As Color)
			moChannelColor = value
		End Set
	End Property


	<System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always), System.ComponentModel.Browsable(True),
		System.ComponentModel.DefaultValueAttribute(False), System.ComponentModel.CategoryAttribute("Skin"),
		System.ComponentModel.DescriptionAttribute("Left Arrow Graphic")>
	Public Property LeftArrowImage As Image
		Get
			Return moLeftArrowImage
		End Get
		Set(value As Image)
			moLeftArrowImage = value
		End Set
	End Property


	<System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always), System.ComponentModel.Browsable(True),
		System.ComponentModel.DefaultValueAttribute(False), System.ComponentModel.CategoryAttribute("Skin"),
		System.ComponentModel.DescriptionAttribute("Left Arrow Graphic")>
	Public Property RightArrowImage As Image
		Get
			Return moRightArrowImage
		End Get
		Set(value As Image)
			moRightArrowImage = value
		End Set
	End Property


	<System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always), System.ComponentModel.Browsable(True),
		System.ComponentModel.DefaultValueAttribute(False), System.ComponentModel.CategoryAttribute("Skin"),
		System.ComponentModel.DescriptionAttribute("Up Arrow Graphic")>
	Public Property ThumbLeftImage As Image
		Get
			Return moThumbLeftImage
		End Get
		Set(value As Image)
			moThumbLeftImage = value
		End Set
	End Property


	<System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always), System.ComponentModel.Browsable(True),
		System.ComponentModel.DefaultValueAttribute(False), System.ComponentModel.CategoryAttribute("Skin"),
		System.ComponentModel.DescriptionAttribute("Up Arrow Graphic")>
	Public Property ThumbLeftSpanImage As Image
		Get
			Return moThumbLeftSpanImage
		End Get
		Set(value As Image)
			moThumbLeftSpanImage = value
		End Set
	End Property

	<System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always), System.ComponentModel.Browsable(True),
		System.ComponentModel.DefaultValueAttribute(False), System.ComponentModel.CategoryAttribute("Skin"),
		System.ComponentModel.DescriptionAttribute("Up Arrow Graphic")>
	Public Property ThumbRightImage As Image
		Get
			Return moThumbRightImage
		End Get
		Set(value As Image)
			moThumbRightImage = value
		End Set
	End Property

	<System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always), System.ComponentModel.Browsable(True),
		System.ComponentModel.DefaultValueAttribute(False), System.ComponentModel.CategoryAttribute("Skin"),
		System.ComponentModel.DescriptionAttribute("Up Arrow Graphic")>
	Public Property ThumbRightSpanImage As Image
		Get
			Return moThumbRightSpanImage
		End Get
		Set(value As Image)
			moThumbRightSpanImage = value
		End Set
	End Property

	<System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always), System.ComponentModel.Browsable(True),
		System.ComponentModel.DefaultValueAttribute(False), System.ComponentModel.CategoryAttribute("Skin"),
		System.ComponentModel.DescriptionAttribute("Up Arrow Graphic")>
	Public Property ThumbMiddleImage As Image
		Get
			Return moThumbMiddleImage
		End Get
		Set(value As Image)
			moThumbMiddleImage = value
		End Set
	End Property

#End Region


	''' <summary>
	''' Same number as GetRealRange, 91 with the defaults, exposed for callers.
	''' </summary>
	Public ReadOnly Property RealMax As Integer
		Get
			'With other thumb widths, this can still be off. Must recalculate whenever likely affecting events happen.

			Return (Maximum + SmallChange - LargeChange)
		End Get
	End Property

	Private Sub SetThumbLeft()
		'Uses current Value to find thumbleft by % even though that puts thumbleft on the left corner of the arrow
		'Used for programmatic setting of Value, but not bothered to tidy that up.

		Dim PixelRange As Integer = GetPixelRange()
		Dim RealRange As Integer = GetRealRange()

		Dim pc As Single = 0

		' With a RealRange of Minimum the thumb stays at the track start instead of dividing by zero.
		If RealRange <> Minimum Then pc = (moValue - Minimum) / (RealRange - Minimum)

		Dim newthumbleft As Single = pc * PixelRange

		' The Single is rounded into the Integer field. With Value 45, Minimum 0, RealRange 90 and
		' a PixelRange of 144, the thumb sits 72 pixels into the track.
		moThumbLeft = newthumbleft

	End Sub


	''' <summary>
	''' With the defaults, 100 minus (10 minus 1) gives 91 as the highest value the Value setter and
	''' PerformChange allow.
	''' </summary>
	Private Function GetRealRange() As Integer
		'Returns the value of the highest selectable Value with the current thumbwidth after adjusting for smallchange (which is irrelevent to Selection)

		Return moMaximum - (LargeChange - SmallChange)
	End Function

	''' <summary>
	''' Pixels between the two arrow images plus one; a 200-pixel control with 16-pixel arrows gives
	''' 169.
	''' </summary>
	Private Function GetTrackWidth() As Integer

		Return ((Me.Width - (LeftArrowImage.Width + RightArrowImage.Width)) + 1)
	End Function

	''' <summary>
	''' How far the thumb's left edge can travel; SetThumbLeft and MoveThumb scale between this and
	''' the value range.
	''' </summary>
	Private Function GetPixelRange() As Integer

		'Returns the number of selectable items

		Return GetTrackWidth() - CalcThumbWidth()

	End Function

	Protected Overrides Sub OnPaint(e As PaintEventArgs)
		' Nearest-neighbour sampling keeps the skin images hard-edged when stretched to the
		' control's height.
		e.Graphics.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.NearestNeighbor

		If LeftArrowImage IsNot Nothing Then e.Graphics.DrawImage(LeftArrowImage, New Rectangle(New Point(0, 0), New Size(LeftArrowImage.Width, Me.Height)))

		Dim br As Brush = New SolidBrush(moChannelColor)
		Dim brW As Brush = New SolidBrush(Color.FromArgb(255, 255, 255))

		' One-pixel white lines run along the top and bottom of the channel, with the colored fill
		' between them.
		e.Graphics.FillRectangle(brW, New Rectangle(New Point(LeftArrowImage.Width, 0), New Size(Me.Width - RightArrowImage.Width, 1)))
		e.Graphics.FillRectangle(brW, New Rectangle(New Point(LeftArrowImage.Width, Me.Height - 1), New Size(Me.Width - RightArrowImage.Width, 1)))

		e.Graphics.FillRectangle(br, New Rectangle(New Point(LeftArrowImage.Width, 1), New Size(Me.Width - RightArrowImage.Width, Me.Height - 2)))
		br.Dispose()
		brW.Dispose()

		' The thumb is drawn before the right arrow so the arrow covers any part of the channel or
		' thumb reaching under it.
		DrawThumb(e)

		If RightArrowImage IsNot Nothing Then e.Graphics.DrawImage(RightArrowImage, New Rectangle(New Point(Me.Width - RightArrowImage.Width, 0), New Size(RightArrowImage.Width, (Me.Height))))

		' The tint covers everything already drawn, sized by the clip rectangle from the control's
		' origin.
		e.Graphics.FillRectangle(ThumbBrush, New RectangleF(0, 0, e.ClipRectangle.Width, e.ClipRectangle.Height))


	End Sub


	Public Overrides Property AutoSize As Boolean
		Get
			Return MyBase.AutoSize
		End Get
		Set(value As Boolean)

			MyBase.AutoSize = Value

			If MyBase.AutoSize = True Then
				' Turning AutoSize on snaps the height to the left arrow image; the designer then
				' offers only horizontal resizing.
				Me.Height = moLeftArrowImage.Height
			End If

		End Set
	End Property

	''' <summary>
	''' Lays out left cap, left span, middle, right span and right cap from left to right at the
	''' thumb's position. ThumbWidth here is one span's width: half of what the thumb has left after
	''' the three fixed images, so a 56-pixel thumb with fixed images totalling 18 pixels gives
	''' spans of 19.
	''' </summary>
	Private Sub DrawThumb(e As PaintEventArgs)

		'Left alligned

		Dim ThumbWidth As Integer = (CalcThumbWidth() - (ThumbMiddleImage.Width + ThumbLeftImage.Width + ThumbRightImage.Width)) / 2

		Dim DrawLeft As Integer = moThumbLeft + LeftArrowImage.Width

		Dim rtl As New Rectangle(New Point(DrawLeft, 1), New Size(ThumbLeftImage.Width, Me.Height - 2))
		e.Graphics.DrawImage(ThumbLeftImage, rtl)

		DrawLeft = DrawLeft + ThumbLeftImage.Width

		' The left span is drawn twice as wide but DrawLeft advances by one span, so the middle
		' and right span are painted over its second half.
		e.Graphics.DrawImage(ThumbLeftSpanImage, DrawLeft, 1, ThumbWidth * 2, Me.Height - 2)

		DrawLeft = DrawLeft + ThumbWidth

		Dim rtm As New Rectangle(New Point(DrawLeft, 1), New Size(ThumbMiddleImage.Width, Me.Height - 2))
		e.Graphics.DrawImage(ThumbMiddleImage, rtm)

		DrawLeft = DrawLeft + ThumbMiddleImage.Width

		Dim rtrs As New Rectangle(New Point(DrawLeft, 1), New Size(ThumbWidth, Me.Height - 2))
		e.Graphics.DrawImage(ThumbRightSpanImage, rtrs)

		DrawLeft = DrawLeft + ThumbWidth

		Dim rtr As New Rectangle(New Point(DrawLeft, 1), New Size(ThumbRightImage.Width, Me.Height - 2))
		e.Graphics.DrawImage(ThumbRightImage, rtr)

	End Sub

	Private Sub CustomScrollbar_MouseDown(sender As Object, e As MouseEventArgs) Handles Me.MouseDown
		' Uses the cursor's current screen position converted to client coordinates rather than
		' the event's location.
		Dim MousePoint As Point = PointToClient(Cursor.Position)

		Dim trackWidth As Integer = GetTrackWidth()
		Dim thumbwidth As Integer = CalcThumbWidth()
		Dim RealRange As Integer = GetRealRange()
		Dim thumbLeft As Integer = moThumbLeft + LeftArrowImage.Width

		' Thumb hit area spans CalcThumbWidth and the middle image's height; the track areas below
		' start and end exactly at its edges, so a thumb press never also pages.
		Dim rt As New Rectangle(New Point(thumbLeft, 1), New Size(thumbwidth, ThumbMiddleImage.Height))

		'Thumb Clicked
		If rt.Contains(MousePoint) Then
			' Remembering the grab offset stops the thumb from jumping so that its left edge meets
			' the pointer.
			nClickPoint = MousePoint.X - thumbLeft
			moThumbHeld = True
		End If

		' Arrow and track presses are ignored when no value range exists; Maximum 9 with
		' LargeChange 10 and SmallChange 1 gives 0.
		If RealRange > 0 Then
			Dim rtLeftArrow As New Rectangle(New Point(0, 1), New Size(LeftArrowImage.Width, LeftArrowImage.Height))
			' The right arrow starts where the track ends and borrows the left arrow's size for
			' its hit area.
			Dim rtRightArrow As New Rectangle(New Point(LeftArrowImage.Width + trackWidth, 1), New Size(LeftArrowImage.Width, LeftArrowImage.Height))

			' The track left of the thumb is as wide as moThumbLeft, so it is empty while the
			' thumb sits at the start.
			Dim rtLeftTrack As New Rectangle(New Point(LeftArrowImage.Width, 1), New Size(moThumbLeft, LeftArrowImage.Height))

			Dim rtRightTrack As New Rectangle(New Point(thumbLeft + thumbwidth, 1), New Size(rtRightArrow.Left - (thumbLeft + thumbwidth), LeftArrowImage.Height))

			'Left Arrow Clicked

			If rtLeftArrow.Contains(MousePoint) Then
				' Arrows are tested before the track areas. The repeat timer starts only when the
				' first step actually moved the value, so a press at a limit does nothing further.
				If PerformChange(ArrowDirection.Left, SmallChange) = True Then StartRepeatTimer(ArrowDirection.Left, SmallChange)
			ElseIf rtRightArrow.Contains(MousePoint) Then
				If PerformChange(ArrowDirection.Right, SmallChange) = True Then StartRepeatTimer(ArrowDirection.Right, SmallChange)
			ElseIf rtLeftTrack.Contains(MousePoint) Then
				If PerformChange(ArrowDirection.Left, LargeChange) = True Then StartRepeatTimer(ArrowDirection.Left, LargeChange)
			ElseIf rtRightTrack.Contains(MousePoint) Then
				If PerformChange(ArrowDirection.Right, LargeChange) = True Then StartRepeatTimer(ArrowDirection.Right, LargeChange)
			End If
		End If
	End Sub

	Private Sub StartRepeatTimer(Dir As ArrowDirection, ScrollAmount As Integer)

		' Each press restarts with the longer first delay; the Tick handler shortens it after the
		' first repeat.
		TimerRepeat.Interval = FirstRepeatInterval
		RepeatAmount = ScrollAmount
		RepeatDirection = Dir
		TimerRepeat.Start()
	End Sub

	''' <summary>
	''' Returns True only when the value moved, which both the press handler and TimerRepeat_Tick
	''' use to decide whether to keep going. From 88, stepping right by 10 with a top of 91 stops at
	''' 91, and the next call returns False.
	''' </summary>
	Private Function PerformChange(Dir As ArrowDirection, ScrollAmount As Integer) As Boolean

		'Deal with the scrollbutton click

		Dim OldVal As Integer = moValue

		If Dir = ArrowDirection.Left Then
			' Here the lower clamp is Minimum and the upper clamp is GetRealRange.
			If moValue - ScrollAmount < Minimum Then
				moValue = Minimum
			Else
				moValue -= ScrollAmount
			End If
		ElseIf Dir = ArrowDirection.Right Then
			If moValue + ScrollAmount > GetRealRange() Then
				moValue = GetRealRange()
			Else
				moValue += ScrollAmount
			End If
		End If

		' Events and repaint follow only an actual change, so holding an arrow at a limit raises
		' nothing.
		If OldVal <> moValue Then

			'Need to reposition thumb here
			SetThumbLeft()

			DebugPrint()

			RaiseEvent ValueChanged(Me, New EventArgs())
			RaiseEvent Scroll(Me, New EventArgs())
			Invalidate()

			Return True
		Else
			Return False
		End If


	End Function

	''' <summary>
	''' Ends both dragging and auto-repeat.
	''' </summary>
	Private Sub CustomScrollbar_MouseUp(sender As Object, e As MouseEventArgs) Handles Me.MouseUp
		moThumbHeld = False
		moThumbDragging = False

		TimerRepeat.Stop()

	End Sub

	''' <summary>
	''' X is the pointer's client X. With a 16-pixel left arrow and a grab offset of 12, X 100 puts
	''' the thumb's left edge at 72, then clamped to 0 through PixelRange.
	''' </summary>
	Private Sub MoveThumb(X As Integer)
		Dim RealRange As Integer = GetRealRange()
		Dim trackWidth As Integer = GetTrackWidth()
		Dim thumbwidth As Integer = CalcThumbWidth()

		Dim thumbcenterclick As Integer = nClickPoint

		Dim PixelRange As Integer = GetPixelRange()

		' Skipped while nothing is grabbed or either range is zero or less, which also keeps the
		' division below from using a zero PixelRange.
		If moThumbHeld = True AndAlso RealRange > 0 AndAlso PixelRange > 0 Then

			Dim newthumbleft As Integer = X - (LeftArrowImage.Width + thumbcenterclick)

			If newthumbleft < 0 Then
				newthumbleft = 0
			ElseIf newthumbleft > PixelRange Then
				newthumbleft = PixelRange
			Else
				newthumbleft = X - (LeftArrowImage.Width + thumbcenterclick)
			End If

			If newthumbleft <> moThumbLeft Then
				moThumbLeft = newthumbleft

				' This maps pixels back to a value, the reverse of SetThumbLeft. With thumb 72,
				' PixelRange 144, Minimum 0 and RealRange 91 it gives 45.5, which rounds to 46 when
				' assigned. The track's left end is Minimum.
				Dim myoldval As Single = Minimum + moThumbLeft / PixelRange * (RealRange - Minimum)

				' Writes the field directly instead of Value, so the thumb keeps its dragged pixel
				' position rather than being re-placed by SetThumbLeft.
				moValue = myoldval

				' Lets pending window messages run during a drag before the repaint is queued.
				Application.DoEvents()
				Invalidate()
			End If
		End If
	End Sub

	Private Sub DebugPrint()


	End Sub

	Private Sub CustomScrollbar_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove

		If moThumbHeld = True Then

			moThumbDragging = True

			' e.X is already client-relative, matching what MoveThumb expects.
			MoveThumb(e.X)

			' Both events fire on every move while the thumb is held, even when MoveThumb left the
			' value unchanged.
			RaiseEvent ValueChanged(Me, New EventArgs())
			RaiseEvent Scroll(Me, New EventArgs())

		End If


	End Sub

	''' <summary>
	''' Stops auto-repeat when focus moves elsewhere.
	''' </summary>
	Private Sub CustomScrollbar_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
		moThumbDragging = False
		TimerRepeat.Stop()
	End Sub


	Private Sub TimerRepeat_Tick(sender As Object, e As EventArgs) Handles TimerRepeat.Tick

		' The first tick comes after FirstRepeatInterval, later ones every
		' SubsequentRepeatInterval; the timer stops as soon as a step no longer changes the value.
		If PerformChange(RepeatDirection, RepeatAmount) = False Then
			TimerRepeat.Stop()
			Exit Sub
		Else
			TimerRepeat.Interval = SubsequentRepeatInterval
		End If

	End Sub

	Private Sub CustomScrollbar_Load(sender As Object, e As EventArgs) Handles Me.Load

	End Sub

	Private Sub SetupBrushTint()
		' Alpha 120 of 255 lets the images show through the channel-colored overlay that OnPaint
		' paints last.
		Dim TintColor As Color = Color.FromArgb(120, moChannelColor)

		' The old brush is disposed before being replaced so each rebuild does not leave a GDI
		' brush behind.
		If ThumbBrush IsNot Nothing Then ThumbBrush.Dispose()
		ThumbBrush = New SolidBrush(TintColor)

	End Sub


	''' <summary>
	''' Forwards the base KeyUp through this class's own KeyUp event, which hides the inherited one.
	''' </summary>
	Private Sub CustomScrollbar_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
		RaiseEvent KeyUp(sender, e)
	End Sub

	''' <summary>
	''' The Value setter already clamps the result to Minimum through GetRealRange before the check
	''' below runs.
	''' </summary>
	Private Sub Decrement(Amount As Integer)
		Value = Value - Amount
		If Value < Minimum Then Value = Minimum
	End Sub

	''' <summary>
	''' Goes through the Value setter, so the thumb is repositioned but no events are raised.
	''' </summary>
	Private Sub Increment(Amount As Integer)
		Value = Value + Amount
		If Value > Maximum Then Value = Maximum
	End Sub

	''' <summary>
	''' Repaints on every size change, which moves the right arrow and rescales the thumb.
	''' </summary>
	Private Sub CustomScrollbar_Resize(sender As Object, e As EventArgs) Handles Me.Resize
		Me.Invalidate()
	End Sub

	Private Sub CustomScrollbarH_Load(sender As Object, e As EventArgs) Handles Me.Load

	End Sub
End Class
End Namespace

Namespace CustomControls
''' <summary>
''' Restricts how the control's selection frame can be resized on the design surface.
''' </summary>
Friend Class ScrollbarControlDesignerH
	Inherits ControlDesigner

	Public Overrides ReadOnly Property SelectionRules As SelectionRules
		Get
			Dim rules As SelectionRules = MyBase.SelectionRules
			' Reads AutoSize through the component's property descriptors, so it sees the value
			' the designer currently holds; if the property is not found the base rules stand.
			Dim prop As PropertyDescriptor = TypeDescriptor.GetProperties(Component)("AutoSize")

			If prop IsNot Nothing Then

				' With AutoSize on, only the left and right edges can be dragged in the designer.
				' Otherwise all four edges can.
				If CType(prop.GetValue(Component), Boolean) = True Then
					rules = SelectionRules.Moveable Or SelectionRules.LeftSizeable Or SelectionRules.RightSizeable Or SelectionRules.Visible

				Else
					rules = SelectionRules.Moveable Or SelectionRules.LeftSizeable Or SelectionRules.RightSizeable Or SelectionRules.TopSizeable Or
						SelectionRules.BottomSizeable Or SelectionRules.Visible

				End If
			End If

			Return rules
		End Get

	End Property

End Class
End Namespace
