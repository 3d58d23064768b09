' Draws a scrollable multi-column list with an optional header row: rows sit in GridRows and
' widths in ColWidths. Each redraw paints the header into HeaderBitmap and the visible rows into
' GridBitmap, and PaintGrid copies both onto PicDisplay, shifted by the horizontal scroll.
' DrawGrid sorts if flagged, then runs MeasureColumns, DrawHeader and RedrawBody; the last draws
' rows with DrawRow, renumbers every Index and composites. Setting ScrollV.Value scrolls, because
' its ValueChanged handler redraws the body. Mouse handlers share DoingWhat across press, move and
' release to separate clicks, rubber-band selection, column resizing, sorting and drags.
Imports LibLorbeto.Globals

Namespace CustomControls
Partial Public Class SJList
    Inherits UserControl
    Implements IEnumerable(Of clsRow)

    ''' <summary>
    ''' SelectedIndexChanged is raised by plain left clicks that move the focus, by Ctrl-click
    ''' toggles, and by the arrow, Home and End keys when the focused row changes; programmatic
    ''' FocusRow and SelectRow calls do not raise it.
    ''' </summary>
    Public Event SelectedIndexChanged(sender As Object, e As EventArgs)
    ''' <summary>
    ''' These drag events shadow the inherited Control events of the same names and are raised from
    ''' the PicDisplay drag handlers. PicDisplay is the sender for DragEnter and DragOver, but the
    ''' list itself is the sender for DragDrop.
    ''' </summary>
    Public Event DragDrop(sender As Object, e As DragEventArgs)
    Public Event DragEnter(sender As Object, e As DragEventArgs)
    Public Event DragOver(sender As Object, e As DragEventArgs)
    Public Event DragLeave(sender As Object, e As DragEventArgs)
    ''' <summary>
    ''' Gives accessibility clients an SJListAccessibleObject, which reports one list-item child per
    ''' row in GridRows.
    ''' </summary>
    Protected Overrides Function CreateAccessibilityInstance() As AccessibleObject
        Return New SJListAccessibleObject(Me)
    End Function
    ''' <summary>
    ''' Raised once per drag, just before DoDragDrop starts, with a DataObject holding this control
    ''' and Move as the only allowed effect.
    ''' </summary>
    Public Event ItemDrag(sender As Object, e As DragEventArgs)
    ''' <summary>
    ''' Raised only for left-button clicks on PicDisplay, with PicDisplay as sender; a right click
    ''' on the header opens the Autosize menu instead.
    ''' </summary>
    Public Event MouseClick(sender As Object, e As MouseEventArgs)
    ''' <summary>
    ''' Raised after a double click has moved the focus index to the row under the pointer, so
    ''' handlers can read FocusedRow.
    ''' </summary>
    Public Event MouseDoubleclick(sender As Object, e As MouseEventArgs)
    Public Event Doubleclick(sender As Object, e As EventArgs)
    Public Event GotFocus(sender As Object, e As EventArgs)
    ''' <summary>
    ''' The list's own Leave and PicDisplay's Leave both raise this, so a subscriber can receive it
    ''' twice with different senders.
    ''' </summary>
    Public Event Leave(sender As Object, e As EventArgs)

    ''' <summary>
    ''' Paints and clears the target-row highlight while a drag passes over PicDisplay.
    ''' </summary>
    Private cDragHL As New clsDragHL
    Private DefaultRowPadding As Integer = 0
    ''' <summary>
    ''' Row height is FontHeight plus this value; the RowPadding setter keeps it between -1 and 4.
    ''' </summary>
    Private mvarRowPadding As Integer = DefaultRowPadding
    ''' <summary>
    ''' The only store of rows. Position in it is display order, and RedrawBody rewrites each row's
    ''' Index to match its position after every body draw.
    ''' </summary>
    Public GridRows As New clsGridRows
    Private mvarScrollbars As ShowScroll = ShowScroll.Auto
    ''' <summary>
    ''' Current mouse gesture: MouseDown resets and sets it, MouseMove advances it (for example from
    ''' None to StartedDrag to InDrag), and MouseUp or a drop returns it to None.
    ''' </summary>
    Private DoingWhat As MouseTask
    ''' <summary>
    ''' Header context menu with a single Autosize item; it is built in the Load handler and shown
    ''' by a right click in the header band.
    ''' </summary>
    Private ctxHeader As ContextMenuStrip
    ''' <summary>
    ''' Width in pixels needed by all columns with their padding, never less than PicDisplay's
    ''' client width at measuring time; both bitmaps are sized from it.
    ''' </summary>
    Private GridWidthRequired As Integer
    Public Title As String
    ''' <summary>
    ''' Extra width MeasureColumns adds for a cell icon; the Font setter resets it to the font
    ''' height minus 2.
    ''' </summary>
    Private Property ListIconWidth As Integer = 14
    Private mvarFocused As Boolean = False
    ''' <summary>
    ''' Scrollbar policy read by SetScrollBarVisibility. Horizontal and Vertical only switch their
    ''' own bar on and leave the other as it was, while Auto decides both bars from the content
    ''' size.
    ''' </summary>
    Public Enum ShowScroll
        None = 0
        Horizontal = 1
        Vertical = 2
        Both = 3
        Auto = 4
    End Enum
    Private Enum ScrollDirection
        Up = 1
        Down = 2
        None = 0
    End Enum
    ''' <summary>
    ''' StartedDrag means the pointer moved more than 3 pixels with rows selected. InDrag means a
    ''' drag is under way, Splittermove that a column edge is being dragged, HighlightRect a
    ''' rubber-band selection, Multiselect a Shift-click range, and Ignore a header click whose
    ''' release must do nothing more.
    ''' </summary>
    Private Enum MouseTask
        None = 0
        StartedDrag
        InDrag
        DragSelect
        Splittermove
        HighlightRect
        Multiselect
        Ignore
    End Enum
    ''' <summary>
    ''' At run time the setter only stores the policy. The bars change at the next
    ''' SetScrollBarVisibility, which runs on every paint of the control and every body draw; in the
    ''' designer the setter relays out and repaints at once.
    ''' </summary>
    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Always)>
    <ComponentModel.Browsable(True)>
    <Global.System.ComponentModel.DefaultValue(ShowScroll.Auto)>
    <ComponentModel.Category("Behavior")>
    <ComponentModel.Description("Scrollbar Visibility")>
    <ComponentModel.RefreshProperties(ComponentModel.RefreshProperties.Repaint)>
    Public Property Scrollbars As ShowScroll
        Get
            Return mvarScrollbars
        End Get
        Set(value As ShowScroll)
            mvarScrollbars = value
            If DesignMode Then
                RepositionControls()
                Me.Invalidate()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The width lives on ScrollV itself. The setter also resizes the bar and calls
    ''' RepositionControls, which shrinks PicDisplay by the new width.
    ''' </summary>
    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Always)>
    <ComponentModel.Browsable(True)>
    <Global.System.ComponentModel.DefaultValue(12)>
    <ComponentModel.Category("Layout")>
    <ComponentModel.Description("Scrollbar (Vertical) Width")>
    <ComponentModel.RefreshProperties(ComponentModel.RefreshProperties.Repaint)>
    Public Property ScrollbarWidth As Integer
        Get
            Return ScrollV.ScrollbarWidth
        End Get
        Set(value As Integer)
            ScrollV.ScrollbarWidth = value
            ScrollV.Width = value
            RepositionControls()
            If DesignMode Then
                Invalidate()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same pattern as ScrollbarWidth, for ScrollH's height, which RepositionControls subtracts
    ''' from PicDisplay's height.
    ''' </summary>
    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Always)>
    <ComponentModel.Browsable(True)>
    <Global.System.ComponentModel.DefaultValue(12)>
    <ComponentModel.Category("Layout")>
    <ComponentModel.Description("Scrollbar (Horizontal) Height")>
    <ComponentModel.RefreshProperties(ComponentModel.RefreshProperties.Repaint)>
    Public Property ScrollbarHeight As Integer
        Get
            Return ScrollH.ScrollbarHeight
        End Get
        Set(value As Integer)
            ScrollH.ScrollbarHeight = value
            ScrollH.Height = value
            RepositionControls()
            If DesignMode Then
                Invalidate()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Reads and writes modLocal.IconResource rather than a field of this instance, and is hidden
    ''' from designer serialization.
    ''' </summary>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property IconResource As Resources.ResourceManager
        Get
            Return modLocal.IconResource
        End Get
        Set(value As Resources.ResourceManager)
            modLocal.IconResource = value
        End Set
    End Property
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Visible)>
    Public Property RowPadding As Integer
        Get
            Return mvarRowPadding
        End Get
        Set(value As Integer)
            ' Clamped to -1 through 4: setting 7 stores 4 and setting -3 stores -1, so with a
            ' 13-pixel FontHeight rows are 12 to 17 pixels high. A change shows at the next
            ' redraw.
            If value < -1 Then
                mvarRowPadding = -1
            ElseIf value > 4 Then
                mvarRowPadding = 4
            Else
                mvarRowPadding = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' The drag events arrive on PicDisplay, which covers the body, so the flag is mirrored onto it
    ''' as well as onto the base control.
    ''' </summary>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Visible)>
    Public Overrides Property AllowDrop As Boolean
        Get
            Return MyBase.AllowDrop
        End Get
        Set(value As Boolean)
            PicDisplay.AllowDrop = value
            MyBase.AllowDrop = value
        End Set
    End Property
    ''' <summary>
    ''' Raised by ResizeBody only for a borderless list. It carries the header height plus the body
    ''' bitmap height (at least one row) and the bitmap width, so the host can size its frame to the
    ''' content.
    ''' </summary>
    Public Event FrameFit(Height As Integer, Width As Integer)
    ''' <summary>
    ''' When set, two presses raise StartFormMove: a left press on the body of a list with
    ''' non-selectable rows, and a left press on the header that neither hits a splitter nor sorts.
    ''' </summary>
    Private mvarAllowFormMoving As Boolean = False
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Visible)>
    Public Property AllowFormMoving As Boolean
        Get
            Return mvarAllowFormMoving
        End Get
        Set(value As Boolean)
            mvarAllowFormMoving = value
        End Set
    End Property
    Public Event StartFormMove()
    ''' <summary>
    ''' Where the last button press happened; MouseMove measures the 3-pixel drag threshold and
    ''' anchors the rubber-band rectangle from it.
    ''' </summary>
    Private DragFromPoint As Point = Point.Empty
    ''' <summary>
    ''' Set when the press lands on an already-selected row or on empty space. The plain-release
    ''' branch of MouseUp then clears the other selections, so pressing a selected row does not drop
    ''' the rest of a multi-row selection before a drag can begin.
    ''' </summary>
    Private DeselectIfNotDragging As Boolean = False
    ''' <summary>
    ''' Top of the body bitmap inside PicDisplay as last drawn by PaintGrid (0, or header height
    ''' plus 1); RowIndexAt uses it to turn a y position into a row.
    ''' </summary>
    Private BitmapY As Integer = 0
    ''' <summary>
    ''' Index into GridRows of the row with the focus frame, or -1 for none. It is not range-checked
    ''' when set, so readers such as FocusedRow check it themselves.
    ''' </summary>
    Private mvarFocusedIndex As Integer = -1
    ''' <summary>
    ''' Focus index at the last SelectedIndexChanged raised by MouseUp, so a click on the
    ''' already-focused row raises no event.
    ''' </summary>
    Private mvarPreviouslyFocused As Integer = -1
    Private DragDropIndex As Integer = -1
    Private DragDropPrevX As Integer = 0
    Private DragDropPrevY As Integer = 0
    Public ReadOnly Property FocusedIndex As Integer
        Get
            Return mvarFocusedIndex
        End Get
    End Property
    ''' <summary>
    ''' The getter returns Nothing for an out-of-range index. The setter copies the row's Index,
    ''' which matches its position as of the last Add, Items(Index) lookup or RedrawBody
    ''' renumbering.
    ''' </summary>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property FocusedRow As clsRow
        Get
            If mvarFocusedIndex >= 0 And mvarFocusedIndex < GridRows.Count Then
                Return GridRows.ByIndex(mvarFocusedIndex)
            Else
                Return Nothing
            End If
        End Get
        Set(value As clsRow)
            If value IsNot Nothing Then
                mvarFocusedIndex = value.Index
            Else
                mvarFocusedIndex = -1
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same behaviour as FocusedRow, under a second name.
    ''' </summary>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property FocusedItem As clsRow
        Get
            Return FocusedRow
        End Get
        Set
            If Value IsNot Nothing Then
                mvarFocusedIndex = Value.Index
            Else
                mvarFocusedIndex = -1
            End If
        End Set
    End Property

    Public ReadOnly Property Columns As clsRow
        Get
            Return Header
        End Get
    End Property
    ''' <summary>
    ''' Horizontal offset, zero or negative, at which PaintGrid drew the bitmaps; column and
    ''' splitter hit tests start from it so they follow horizontal scrolling.
    ''' </summary>
    Private mvarCanvasXLoc As Integer = 0
    Private Property CanvasXLoc As Integer
        Get
            Return mvarCanvasXLoc
        End Get
        Set(value As Integer)
            mvarCanvasXLoc = value
        End Set
    End Property
    ''' <summary>
    ''' Only changes the focus frame: the dotted rectangle spans the whole row when true and just
    ''' the first column when false.
    ''' </summary>
    Private mvarFullRowSelect As Boolean = True
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Visible)>
    Public Property FullRowSelect As Boolean
        Get
            Return mvarFullRowSelect
        End Get
        Set(value As Boolean)
            mvarFullRowSelect = value
        End Set
    End Property
    ''' <summary>
    ''' Column whose right edge is being dragged, or -1; set in MouseDown and used by MouseMove
    ''' while DoingWhat is Splittermove.
    ''' </summary>
    Private CurrentSplitter As Integer = -1
    ''' <summary>
    ''' When true, MeasureColumns widens columns to the widest text and DrawRow draws no overflow
    ''' fades. Starting a splitter drag turns it off, and the Autosize menu turns it back on.
    ''' </summary>
    Private mvarAutoColumnWidths As Boolean = True
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Visible)>
    Public Property AutoColumnWidths As Boolean
        Get
            Return mvarAutoColumnWidths
        End Get
        Set(value As Boolean)
            mvarAutoColumnWidths = value
        End Set
    End Property
    ''' <summary>
    ''' Anchor of a Shift-click range: a plain left release stores the row under the pointer here,
    ''' and a later Shift press selects every row between it and the pressed row.
    ''' </summary>
    Private TempFirstSelected As Integer = -1
    ''' <summary>
    ''' Gates only Shift-click ranges; Ctrl-click toggling and rubber-band selection do not check
    ''' it.
    ''' </summary>
    Private mvarAllowMultiSelect As Boolean = False
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Visible)>
    Public Property AllowMultiSelect As Boolean
        Get
            Return mvarAllowMultiSelect
        End Get
        Set(value As Boolean)
            mvarAllowMultiSelect = value
        End Set
    End Property
    ''' <summary>
    ''' When false, SelectRow does nothing, left clicks do not select, no focus frame is drawn, and
    ''' a left press on the body can move the form instead.
    ''' </summary>
    Private mvarAllowSelectableRows As Boolean = True
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Visible)>
    Public Property AllowSelectableRows As Boolean
        Get
            Return mvarAllowSelectableRows
        End Get
        Set(value As Boolean)
            mvarAllowSelectableRows = value
        End Set
    End Property
    ''' <summary>
    ''' GridRows index shown in the first body line; CalcTopRowIndex derives it from ScrollV.Value
    ''' and DrawBodyInternal clamps it again.
    ''' </summary>
    Private TopRowIndex As Integer = 0
    ''' <summary>
    ''' Number of whole rows that fit below the header, recomputed by CalcVisibleRows on each body
    ''' draw.
    ''' </summary>
    Private VisibleRows As Integer = 0
    ''' <summary>
    ''' Both bitmaps start at 50 by 50 and are replaced by ResizeHeader and ResizeBody once the real
    ''' size is known.
    ''' </summary>
    Private HeaderBitmap As New Bitmap(50, 50)
    Private GridBitmap As New Bitmap(50, 50)
    ''' <summary>
    ''' Nesting counter shared with GridRows, and each call must be paired with ResumeUpdate. While
    ''' the count is above zero, UpdateScrollbarMax does nothing and horizontal scroll changes do
    ''' not repaint.
    ''' </summary>
    Public Sub SuppressUpdate()
        SuppressCount += 1
        GridRows.SuppressUpdate()
    End Sub
    Public Sub ResumeUpdate()
        SuppressCount -= 1
        GridRows.ResumeUpdate()
    End Sub
    ''' <summary>
    ''' Drops the count to zero however deep the nesting is. RedrawBody calls it, so any full body
    ''' redraw ends suppression.
    ''' </summary>
    Private Sub ClearSuppressCount()
        SuppressCount = 0
        GridRows.ClearSuppressCount()
    End Sub
    Private Function Suppressed() As Boolean
        If SuppressCount = 0 Then
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Private read-only aliases DrawRow uses for the four selection colours; the public Highlight
    ''' and Unfocused properties write the same fields.
    ''' </summary>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Visible)>
    Private ReadOnly Property SelectedRowBG As Color
        Get
            Return mvarHLBG
        End Get
    End Property
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Visible)>
    Private ReadOnly Property SelectedRowInactiveBG As Color
        Get
            Return mvarHLUnfocusedBG
        End Get
    End Property
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Visible)>
    Private ReadOnly Property SelectedRowFG As Color
        Get
            Return mvarHLFG
        End Get
    End Property
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Visible)>
    Private ReadOnly Property SelectedRowInactiveFG As Color
        Get
            Return mvarHLUnfocusedFG
        End Get
    End Property
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Visible)>
    Public Property HighlightBG As Color
        Get
            Return mvarHLBG
        End Get
        Set(value As Color)
            mvarHLBG = value
        End Set
    End Property
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Visible)>
    Public Property HighlightFG As Color
        Get
            Return mvarHLFG
        End Get
        Set(value As Color)
            mvarHLFG = value
        End Set
    End Property
    ''' <summary>
    ''' The setter rebuilds the header background brush as well as storing the colour; DrawHeader
    ''' clears with the colour and fills cells with the brush.
    ''' </summary>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Visible)>
    Public Property ListHeaderBG As Color
        Get
            Return mvarHeaderBG
        End Get
        Set(value As Color)
            mvarHeaderBG = value
            mvarHeaderBGBrush = New SolidBrush(value)
        End Set
    End Property
    ''' <summary>
    ''' Header text is drawn with mvarHeaderFGBrush, so the brush is rebuilt here alongside the
    ''' colour.
    ''' </summary>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Visible)>
    Public Property ListHeaderFG As Color
        Get
            Return mvarHeaderFG
        End Get
        Set(value As Color)
            mvarHeaderFG = value
            mvarHeaderFGBrush = New SolidBrush(value)
        End Set
    End Property
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Visible)>
    Public Property UnfocusedRowBG As Color
        Get
            Return mvarHLUnfocusedBG
        End Get
        Set(value As Color)
            mvarHLUnfocusedBG = value
        End Set
    End Property
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Visible)>
    Public Property UnfocusedRowFG As Color
        Get
            Return mvarHLUnfocusedFG
        End Get
        Set(value As Color)
            mvarHLUnfocusedFG = value
        End Set
    End Property
    ''' <summary>
    ''' Colour of the dotted rectangle DrawRow draws around the focused row.
    ''' </summary>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Visible)>
    Public Property FocusFrameColor As Color
        Get
            Return mvarFocusFrameColor
        End Get
        Set(value As Color)
            mvarFocusFrameColor = value
        End Set
    End Property
    ''' <summary>
    ''' Sets 12-pixel scrollbars, builds the header context menu and copies the parent's font.
    ''' Parent.Font is read directly, so the control must already sit in a container when it loads.
    ''' </summary>
    Private Sub ListControl_Load(sender As Object, e As EventArgs) Handles Me.Load
        ScrollV.Width = 12
        ScrollH.Height = 12
        ctxHeader = New ContextMenuStrip
        Dim mnuAutosize As New ToolStripMenuItem("Autosize")
        ctxHeader.Items.Add(mnuAutosize)
        AddHandler mnuAutosize.Click, AddressOf Autosize_Click
        AddHandler mnuAutosize.MouseLeave, AddressOf Autosize_Mouseleave
        ' Goes through the shadowed Font setter, which keeps only the name and size and resets
        ' ListIconWidth.
        Font = Parent.Font
        AccessibleRole = AccessibleRole.List
    End Sub
    ''' <summary>
    ''' Returns Nothing when the list is empty or TopRowIndex is out of range.
    ''' </summary>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Function TopItem() As clsRow
        If TopRowIndex >= 0 And TopRowIndex < GridRows.Count Then
            Return GridRows.Item(TopRowIndex)
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' For example, FontHeight 13 and RowPadding 2 give 15; row positions in both bitmaps are
    ''' multiples of this.
    ''' </summary>
    Private Function RowHeight() As Integer
        Return FontHeight + RowPadding
    End Function
    ''' <summary>
    ''' Builds a new collection on each access by scanning every row, so code that reads it several
    ''' times, such as SelectedKeys, rescans the list each time.
    ''' </summary>
    Public ReadOnly Property SelectedRows As clsGridRows
        Get
            Dim Rows As New clsGridRows
            Dim R As clsRow
            For I As Integer = 0 To GridRows.Count - 1
                R = GridRows.Item(I)
                If R.Selected Then
                    Rows.Add(R, "", Nothing, Nothing)
                End If
            Next
            Return Rows
        End Get
    End Property
    Public ReadOnly Property SelectedItems As clsGridRows
        Get
            Return SelectedRows
        End Get
    End Property
    ''' <summary>
    ''' With nothing selected, the array is declared with upper bound -1, which in Visual Basic is
    ''' an empty array, so the caller gets zero keys. Any exception returns Nothing.
    ''' </summary>
    Public Function SelectedKeys() As String()
        Try
            Dim Keys(SelectedRows.Count - 1) As String
            If SelectedRows.Count >= 1 Then
                For I As Integer = 0 To SelectedRows.Count - 1
                    Keys(I) = SelectedRows.Item(I).Key
                Next
            End If
            Return Keys
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Same shape as SelectedKeys, converting each Tag with CStr, but with no exception handler, so
    ''' a failure reaches the caller.
    ''' </summary>
    Public Function SelectedTags() As String()
        Dim Tags(SelectedRows.Count - 1) As String
        If SelectedRows.Count >= 1 Then
            For I As Integer = 0 To SelectedRows.Count - 1
                Tags(I) = CStr(SelectedRows.Item(I).Tag)
            Next
        End If
        Return Tags
    End Function
    ''' <summary>
    ''' Rebuilds the body text brush together with the colour.
    ''' </summary>
    Private Property BodyFG As Color
        Get
            Return mvarBodyFG
        End Get
        Set(value As Color)
            mvarBodyFG = value
            mvarGridFGBrush = New SolidBrush(mvarBodyFG)
        End Set
    End Property
    ''' <summary>
    ''' While transparent, each read returns a new magenta brush instead of the stored header brush;
    ''' magenta is the colour MakeTransparent uses for the background.
    ''' </summary>
    Private Property HeaderBGBrush As SolidBrush
        Get
            If mvarTransparent Then
                Return New SolidBrush(Color.Magenta)
            Else
                Return mvarHeaderBGBrush
            End If
        End Get
        Set(value As SolidBrush)
            mvarHeaderBGBrush = value
        End Set
    End Property
    ''' <summary>
    ''' Shadows the base Font so that assignment keeps only the name and size, dropping style. It
    ''' also resets ListIconWidth to the font height minus 2, so a 15-pixel font gives 13-pixel
    ''' icons.
    ''' </summary>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Visible)>
    Public Shadows Property Font As System.Drawing.Font
        Get
            Return MyBase.Font
        End Get
        Set(value As System.Drawing.Font)
            MyBase.Font = New System.Drawing.Font(value.Name, value.Size)
            ListIconWidth = value.Height - 2
            Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Like HeaderBGBrush, reads return a fresh magenta brush while transparent.
    ''' </summary>
    Private Property GridBGBrush As SolidBrush
        Get
            If mvarTransparent Then
                Return New SolidBrush(Color.Magenta)
            Else
                Return mvarGridBGBrush
            End If
        End Get
        Set(value As SolidBrush)
            mvarGridBGBrush = value
        End Set
    End Property
    ''' <summary>
    ''' Reads return magenta while transparent, so DrawBodyInternal, PaintGrid and DrawRow clear
    ''' with it; the setter stores the colour and rebuilds the grid brush.
    ''' </summary>
    Private Property BodyBG As Color
        Get
            If mvarTransparent Then
                Return Color.Magenta
            Else
                Return mvarBodyBG
            End If
        End Get
        Set(value As Color)
            mvarBodyBG = value
            GridBGBrush = New SolidBrush(mvarBodyBG)
        End Set
    End Property
    ''' <summary>
    ''' Gap added to every column: half goes before the cell text and half after, so columns of 80
    ''' and 120 pixels with the default 12 take 224 pixels.
    ''' </summary>
    Private mvarWidthPadding As Integer = 12
    ''' <summary>
    ''' Set only by SetHeader. When false, nothing is measured or drawn for the header and
    ''' HeaderHeight reports 0.
    ''' </summary>
    Private UseHeaderRow As Boolean = False
    Private mvarHeaderRow As New clsRow
    Private mvarTransparent As Boolean
    ''' <summary>
    ''' One entry per column, indexed by column number, and only Width is used for layout. SetHeader
    ''' and MeasureColumns add entries; ClearAll and Autosize clear them.
    ''' </summary>
    Private ColWidths As New List(Of SizeF)
    Private mvarHeaderFGBrush As New SolidBrush(clr_DefaultHeaderFG)
    Private mvarHeaderBGBrush As New SolidBrush(clr_DefaultHeaderBG)
    Private mvarGridFGBrush As New SolidBrush(clr_GridFG)
    Private mvarGridBGBrush As New SolidBrush(clr_GridBG)
    Private mvarBodyFG As Color = SystemColors.WindowText
    Private mvarBodyBG As Color = SystemColors.Window
    Private mvarHeaderBG As Color = SystemColors.Control
    Private mvarHeaderFG As Color = SystemColors.ControlText
    Private mvarHLBG As Color = SystemColors.Highlight
    Private mvarHLFG As Color = SystemColors.HighlightText
    Private mvarHLUnfocusedBG As Color = SystemColors.InactiveCaption
    Private mvarHLUnfocusedFG As Color = SystemColors.InactiveCaptionText
    Private mvarFocusFrameColor As Color = SystemColors.GrayText
    ''' <summary>
    ''' Set by HideBorder; ResizeBody raises FrameFit only while it is true.
    ''' </summary>
    Private BorderLess As Boolean = False
    ''' <summary>
    ''' Sort state: SetupSort fills these fields and sets KeepSorted, after which Sort and DrawGrid
    ''' reorder rows by CurrentSortCol in CurrentSort order.
    ''' </summary>
    Private CurrentSort As SortOrder = SortOrder.None
    Private CurrentSortCol As Integer = 0
    Private KeepSorted As Boolean = False
    Private mvarAllowUserSorting As Boolean = False
    Private SuppressCount As Integer = 0
    ''' <summary>
    ''' Focus index saved by StoreFocused and read by RestoreFocused and DrawGrid(True). It is a
    ''' position, not a key, so after sorting or inserting it can name a different row.
    ''' </summary>
    Private FocusedRowIndexBackup As Integer = -1
    Private TopRowIndexBackup As Integer

    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Visible)>
    Public Property AllowUserSorting As Boolean
        Get
            Return mvarAllowUserSorting
        End Get
        Set(value As Boolean)
            mvarAllowUserSorting = value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the stored body colour even while transparent, whereas BodyBG returns
    ''' magenta then. The setter goes through BodyBG so the brush is rebuilt.
    ''' </summary>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Visible)>
    Public Overrides Property BackColor As Color
        Get
            Return mvarBodyBG
        End Get
        Set(value As Color)
            BodyBG = value
        End Set
    End Property

    ''' <summary>
    ''' The setter goes through BodyFG so the text brush follows.
    ''' </summary>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Visible)>
    Public Overrides Property ForeColor As Color
        Get
            Return mvarBodyFG
        End Get
        Set(value As Color)
            BodyFG = value
        End Set
    End Property

    Public ReadOnly Property Header As clsRow
        Get
            Return mvarHeaderRow
        End Get
    End Property
    ''' <summary>
    ''' Counts header cells, so it is 0 until a header is set, even if rows have cells.
    ''' </summary>
    Public ReadOnly Property ColCount As Integer
        Get
            Return Header.Cells.Count
        End Get
    End Property
    ''' <summary>
    ''' Default member, so list(2) reads the third column's width. The getter returns 0 past the
    ''' last column, and the setter ignores indexes outside the list.
    ''' </summary>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Default Public Property ColWidth(Index As Integer) As Integer
        Get
            If Index < ColWidths.Count Then
                Return CInt(ColWidths(Index).Width)
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            If Index >= 0 And Index < ColWidths.Count Then
                ' SizeF is a structure, so the list hands out a copy; the copy is changed and
                ' written back, because setting Width on the returned value would not change the
                ' stored entry.
                Dim S As SizeF = ColWidths(Index)
                S.Width = value
                ColWidths(Index) = S
            End If
        End Set
    End Property
    Public Function Count() As Integer
        Return GridRows.Count
    End Function
    ''' <summary>
    ''' Takes effect at the next MeasureColumns and draw; nothing is redrawn here.
    ''' </summary>
    Public Sub ChangeWidthPadding(NewPadding As Integer)
        mvarWidthPadding = NewPadding
    End Sub
    ''' <summary>
    ''' BackColor is set first, which stores magenta as the body colour and rebuilds its brush. The
    ''' flag then switches the background brushes to magenta and the text to single-bit rendering,
    ''' so no text pixel is blended with magenta.
    ''' </summary>
    Public Sub MakeTransparent()
        BackColor = Color.Magenta
        mvarTransparent = True
    End Sub
    ''' <summary>
    ''' Stores the new body colour, then clears the flag so the stored brushes and ClearType text
    ''' come back.
    ''' </summary>
    Public Sub MakeOpaque(BGColor As Color)
        BackColor = BGColor
        mvarTransparent = False
    End Sub
    ''' <summary>
    ''' Any lookup failure in GridRows becomes Nothing.
    ''' </summary>
    Public ReadOnly Property Items(Key As String) As clsRow
        Get
            Try
                Return GridRows.Item(Key)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Corrects a stale Index on the returned row. On failure it returns a new empty row that is
    ''' not in the list, so this overload never returns Nothing.
    ''' </summary>
    Public ReadOnly Property Items(Index As Integer) As clsRow
        Get
            Try
                Dim R As clsRow = GridRows.Item(Index)
                If R.Index <> Index Then
                    R.Index = Index
                End If
                Return R
            Catch ex As Exception
                Return New clsRow
            End Try
        End Get
    End Property
    Public Sub BeginUpdate()
    End Sub
    Public Sub EndUpdate()
    End Sub
    Public ReadOnly Property Items As clsGridRows
        Get
            Return GridRows
        End Get
    End Property
    ''' <summary>
    ''' Also turns both scrollbars off; ShowBorder does not switch them back on.
    ''' </summary>
    Public Sub HideBorder()
        BorderLess = True
        Scrollbars = ShowScroll.None
    End Sub
    Public Sub ShowBorder()
        BorderLess = False
    End Sub
    ''' <summary>
    ''' A newly built control has no parent yet, so the font is usually taken later by the Load
    ''' handler and GetFontIfNeeded.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        If Parent IsNot Nothing Then
            MyBase.Font = Parent.Font
        End If
    End Sub
    ''' <summary>
    ''' Replaces every header cell and resets ColWidths to one 50-pixel entry per title; for
    ''' example, SetHeader("Name", "Size") gives two entries. MeasureColumns then widens them to
    ''' fit, and existing rows are kept.
    ''' </summary>
    Public Sub SetHeader(ParamArray HeaderRow() As String)
        UseHeaderRow = True
        Try
            mvarHeaderRow.Cells.Clear()
            ColWidths.Clear()
            Dim C As clsCell
            For Each S As String In HeaderRow
                C = New clsCell
                C.Text = S
                mvarHeaderRow.Cells.Add(C, "", Nothing, Nothing)
                ColWidths.Add(New SizeF(50, 10))
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Uses the given row object itself as the header and leaves ColWidths as they were;
    ''' MeasureColumns adds entries for any extra columns.
    ''' </summary>
    Public Sub SetHeader(HeaderRow As clsRow)
        UseHeaderRow = True
        mvarHeaderRow = HeaderRow
    End Sub
    Public Sub RecalcHeader()
        MeasureColumns()
    End Sub
    Public Sub RecalcColumnWidths()
        MeasureColumns()
    End Sub
    ''' <summary>
    ''' Works out ColWidths and GridWidthRequired in three passes: header cells, then every row's
    ''' cells, then the total. It runs on every DrawGrid and every splitter move, so widths follow
    ''' both content and user resizing.
    ''' </summary>
    Private Sub MeasureColumns()
        ' The graphics object is only used for MeasureString, so the bitmap's size does not
        ' matter.
        Dim G As Graphics = Graphics.FromImage(GridBitmap)
        Dim Sz As SizeF
        Dim ColNum As Integer = 0
        Dim C As clsCell
        Try
            If UseHeaderRow Then
                For I As Integer = 0 To Header.Count - 1
                    C = Header.Cells.Item(I)
                    Sz = G.MeasureString(C.Text, Font)
                    ' A column seen for the first time takes the measured title width, or the
                    ' header cell's FixedWidth when automatic widths are off or the title is
                    ' empty.
                    If ColNum >= ColWidths.Count Then
                        If Not AutoColumnWidths Then
                            Sz.Width = C.FixedWidth
                        ElseIf C.Text.Length = 0 Then
                            Sz.Width = C.FixedWidth
                        End If
                        ColWidths.Add(Sz)
                    ElseIf AutoColumnWidths Then
                        C.FixedWidth = CInt(Sz.Width)
                        If Sz.Width > ColWidths(ColNum).Width Then
                            ColWidths(ColNum) = Sz
                        End If
                    ElseIf C.FixedWidth > 0 Then
                        Sz.Width = C.FixedWidth
                        ColWidths(ColNum) = Sz
                    Else
                        ' Manual mode with no stored width keeps the current column width and
                        ' records the measured title width.
                        C.FixedWidth = CInt(Sz.Width)
                    End If
                    ColNum += 1
                Next
            End If
        Catch ex As Exception
            Throw
        End Try
        Dim TotalWidth As Single
        Dim R As clsRow
        Dim RowCell As clsCell
        Try
            ' Row cells count ListIconWidth when they have an icon. In automatic mode they widen
            ' the column; in manual mode without a header the cell's FixedWidth sets it; in manual
            ' mode with a header the header width stands.
            For I As Integer = 0 To GridRows.Count - 1
                R = GridRows.Item(I)
                ColNum = 0
                For J As Integer = 0 To R.Cells.Count - 1
                    RowCell = R.Cells.Item(J)
                    ' A missing cell still advances ColNum, so later cells stay in their columns.
                    If RowCell IsNot Nothing Then
                        Sz = G.MeasureString(RowCell.Text, Font)
                        If RowCell.HasIcon Then
                            Sz.Width = Sz.Width + ListIconWidth
                        End If
                        If ColNum >= ColWidths.Count Then
                            If Not AutoColumnWidths Then
                                Sz.Width = RowCell.FixedWidth
                            End If
                            ColWidths.Add(Sz)
                        ElseIf AutoColumnWidths Then
                            If Sz.Width > ColWidths(ColNum).Width Then
                                ColWidths(ColNum) = Sz
                            End If
                        ElseIf Not UseHeaderRow Then
                            Sz.Width = RowCell.FixedWidth
                            ColWidths(ColNum) = Sz
                        End If
                    End If
                    ColNum += 1
                Next
            Next
        Catch ex As Exception
            Throw
        End Try
        Try
            ' Example: widths 80 and 120 with padding 12 give 224; with a 300-pixel client area
            ' the result becomes 300, so the bitmaps fill the view.
            For I As Integer = 0 To ColWidths.Count - 1
                TotalWidth += ColWidths(I).Width + mvarWidthPadding
            Next
            If TotalWidth < PicDisplay.ClientSize.Width Then
                TotalWidth = PicDisplay.ClientSize.Width
            End If
            GridWidthRequired = CInt(TotalWidth)
            G.Dispose()
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Inserts with AfterRow passed to GridRows.Add, keeping the row's key if it has one. Unlike
    ''' Add, it does not set Row.Index; the next RedrawBody renumbers all rows.
    ''' </summary>
    Public Function AddRowAfter(Row As clsRow, AfterRow As clsRow) As Boolean
        Try
            If Row.Key.Length > 0 Then
                GridRows.Add(Row, Row.Key, Nothing, AfterRow)
            Else
                GridRows.Add(Row, "", Nothing, AfterRow)
            End If
            UpdateScrollbarMax()
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The Add overloads funnel into Add(Row, Alignment): text becomes a cell, a cell becomes a
    ''' one-cell row, and AddRow passes CellAlignment.None.
    ''' </summary>
    Public Function Add(Text As String) As clsRow
        Try
            Return Add("", Text)
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function Add(Key As String, Text As String) As clsRow
        Dim Result As clsRow
        Dim C As New clsCell(Text)
        Try
            Result = Add(C, Key)
        Catch ex As Exception
            Throw
        End Try
        Return Result
    End Function
    ''' <summary>
    ''' The first text becomes the first cell and each extra string a further cell, so Add("k", "a",
    ''' "b", "c") makes a three-column row keyed "k".
    ''' </summary>
    Public Function Add(Key As String, Text As String, ParamArray AdditionalCols() As String) As clsRow
        Dim R As New clsRow(Text, Key)
        Try
            For Each S As String In AdditionalCols
                R.Cells.Add(New clsCell(S), "", Nothing, Nothing)
            Next
            If AddRow(R) Then
                Return R
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function Add(Cell As clsCell) As clsRow
        Try
            Return Add(Cell, "")
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function Add(Cell As clsCell, Key As String) As clsRow
        Dim R As New clsRow(Cell, Key)
        Try
            If AddRow(R) Then
                Return R
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' None alignment lets DrawRow give each cell its header column's alignment when the row is
    ''' drawn.
    ''' </summary>
    Public Function AddRow(Row As clsRow) As Boolean
        Try
            Return Add(Row, CellAlignment.None)
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Appends a row and updates the scrollbar range. It throws if the key is taken or GridRows
    ''' refuses the row, so it returns True or throws, never False.
    ''' </summary>
    Public Function Add(Row As clsRow, Alignment As CellAlignment) As Boolean
        Try
            Row.DefaultAlignment = Alignment
            ' Rows still carrying the global default background take this list's body colour
            ' instead.
            If Row.BG = clr_GridBG Then
                Row.BG = BodyBG
            End If
            If Row.Key.Length > 0 Then
                If Not GridRows.Add(Row, Row.Key, Nothing, Nothing) Then
                    Throw New Exception("Key already present")
                End If
            ElseIf Not GridRows.Add(Row, "", Nothing, Nothing) Then
                Throw New Exception("Failed to add row to list: " & Row.Cells.Item(0).Text)
            End If
            ' Correct only because this overload appends at the end.
            Row.Index = GridRows.Count - 1
            UpdateScrollbarMax()
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns False when the row is not removed or removal throws. Focus and TopRowIndex are not
    ''' adjusted here; FocusedRow range-checks the index and DrawBodyInternal clamps the top row.
    ''' </summary>
    Public Function DeleteRow(R As clsRow) As Boolean
        Try
            If GridRows.Remove(R) Then
                UpdateScrollbarMax()
                Return True
            End If
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Looks the row up by key and removes it as an object, returning False for an unknown key.
    ''' </summary>
    Public Function DeleteRow(Key As String) As Boolean
        If GridRows.ContainsKey(Key) Then
            Dim R As clsRow = GridRows.ByKey(Key)
            Return DeleteRow(R)
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Out-of-range positions return False without touching the list.
    ''' </summary>
    Public Function DeleteRow(RowNum As Integer) As Boolean
        If RowNum >= 0 And RowNum < GridRows.Count Then
            Dim R As clsRow = GridRows.Item(RowNum)
            Return DeleteRow(R)
        Else
            Return False
        End If
    End Function
    Public Sub RemoveByKey(Key As String)
        DeleteRowByKey(Key)
    End Sub
    ''' <summary>
    ''' Unlike DeleteRow(Key), this reports nothing, and an absent key is ignored.
    ''' </summary>
    Public Sub DeleteRowByKey(Key As String)
        If GridRows.Contains(Key) Then
            GridRows.Remove(Key)
            UpdateScrollbarMax()
        End If
    End Sub
    ''' <summary>
    ''' The range is the row count, minus the part of a page that LargeChange does not cover, plus
    ''' 1, never below 0: 100 rows, 20 visible and LargeChange 10 give 91. It is skipped while
    ''' updates are suppressed, and exceptions from the scrollbar are dropped.
    ''' </summary>
    Private Sub UpdateScrollbarMax()
        If Not Suppressed() Then
            Try
                Dim NewMax As Integer = GridRows.Count - (VisibleRows - ScrollV.LargeChange) + 1
                If NewMax <= 0 Then
                    NewMax = 0
                End If
                ScrollV.Maximum = NewMax
                ScrollV.Invalidate()
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Clears rows, header cells, widths and every focus record, including the backup; ClearRows
    ''' keeps the header, widths and backup. Without WithRedraw only the scroll range is updated,
    ''' and the old picture stays on screen until the next draw.
    ''' </summary>
    Public Sub ClearAll(Optional WithRedraw As Boolean = False)
        GridRows.Clear()
        Header.Cells.Clear()
        ColWidths.Clear()
        mvarFocusedIndex = -1
        mvarPreviouslyFocused = -1
        FocusedRowIndexBackup = -1
        CanvasXLoc = 0
        If WithRedraw Then
            DrawGrid()
        Else
            UpdateScrollbarMax()
        End If
    End Sub
    ''' <summary>
    ''' Keeps the header and ColWidths, so measured widths carry over to the next rows.
    ''' </summary>
    Public Sub ClearRows(Optional WithRedraw As Boolean = False)
        GridRows.Clear()
        mvarFocusedIndex = -1
        mvarPreviouslyFocused = -1
        CanvasXLoc = 0
        If WithRedraw Then
            DrawGrid()
        Else
            UpdateScrollbarMax()
        End If
    End Sub
    ''' <summary>
    ''' The header bitmap is at least as wide as the view and one row plus 2 pixels high. The old
    ''' bitmap is disposed first, and any failure leaves a 50 by 50 bitmap.
    ''' </summary>
    Private Sub ResizeHeader()
        Try
            Dim NewHeight As Integer = GetRequiredHeaderHeight()
            Dim NewWidth As Integer = GridWidthRequired
            If NewWidth < PicDisplay.ClientSize.Width Then
                NewWidth = PicDisplay.ClientSize.Width
            End If
            If HeaderBitmap IsNot Nothing Then HeaderBitmap.Dispose()
            HeaderBitmap = New Bitmap(NewWidth, NewHeight)
        Catch ex As Exception
            HeaderBitmap = New Bitmap(50, 50)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds GridBitmap at the body size, refreshes VisibleRows and scrollbar visibility, and
    ''' for a borderless list reports the size needed through FrameFit.
    ''' </summary>
    Private Sub ResizeBody()
        Try
            Dim NewHeight As Integer = GetRequiredBodyHeight()
            Dim NewWidth As Integer = GridWidthRequired
            VisibleRows = CalcVisibleRows()
            Try
                If GridBitmap IsNot Nothing Then GridBitmap.Dispose()
                ' A Bitmap cannot be created with a zero or negative size, which happens when the
                ' view is collapsed or the header is taller than it, so a 1 by 1 bitmap is created
                ' instead.
                If NewHeight < 1 Or NewWidth < 1 Then
                    GridBitmap = New Bitmap(1, 1)
                Else
                    GridBitmap = New Bitmap(NewWidth, NewHeight)
                End If
            Catch ex As Exception
                GridBitmap = New Bitmap(50, 50)
            End Try
            SetScrollBarVisibility()
            ' Example: a 17-pixel header, 15-pixel rows and a 10-pixel body bitmap report a height
            ' of 32, so the frame is sized for at least one row.
            If BorderLess Then
                If GridBitmap.Height < RowHeight() Then
                    RaiseEvent FrameFit(HeaderHeight() + RowHeight(), GridBitmap.Width)
                Else
                    RaiseEvent FrameFit(HeaderHeight() + GridBitmap.Height, GridBitmap.Width)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Applies the Scrollbars policy. Auto shows the horizontal bar when the body bitmap is wider
    ''' than the view, and hides the vertical bar only when VisibleRows exceeds the row count, so 10
    ''' rows in a 10-row view still show it.
    ''' </summary>
    Private Sub SetScrollBarVisibility()
        Try
            Select Case Scrollbars
                Case ShowScroll.Both
                    ScrollH.Visible = True
                    ScrollV.Visible = True
                Case ShowScroll.None
                    ScrollH.Visible = False
                    ScrollV.Visible = False
                Case ShowScroll.Vertical
                    ScrollV.Visible = True
                Case ShowScroll.Horizontal
                    ScrollH.Visible = True
                Case ShowScroll.Auto
                    If GridBitmap.Width > PicDisplay.ClientSize.Width Then
                        ScrollH.Visible = True
                    Else
                        ScrollH.Visible = False
                    End If
                    If VisibleRows > GridRows.Count Then
                        ScrollV.Visible = False
                    Else
                        ScrollV.Visible = True
                    End If
            End Select
            If DesignMode Then
                Invalidate()
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Body height divided by row height, rounded down: 200 pixels with a 17-pixel header and
    ''' 15-pixel rows gives 183 \ 15 = 12. A zero row height makes the integer division throw, which
    ''' is turned into 1.
    ''' </summary>
    Private Function CalcVisibleRows() As Integer
        Dim Result As Integer
        Dim AvailableHeight As Integer = PicDisplay.ClientSize.Height
        If UseHeaderRow Then
            AvailableHeight -= HeaderHeight()
        End If
        Try
            Result = AvailableHeight \ RowHeight()
        Catch ex As Exception
            Result = 1
        End Try
        Return Result
    End Function
    ''' <summary>
    ''' Brings the body bitmap, VisibleRows, scrollbar visibility and TopRowIndex up to date, clears
    ''' the bitmap and draws each visible row into it; PaintGrid later puts it on screen.
    ''' </summary>
    Private Sub DrawBodyInternal()
        ' An empty list cannot keep a focused row.
        If GridRows.Count = 0 Then
            mvarFocusedIndex = -1
            SelectedItems.Clear()
        End If
        If BodyResizeRequired() Then
            ResizeBody()
        End If
        VisibleRows = CalcVisibleRows()
        SetScrollBarVisibility()
        ' The top row follows the scrollbar before anything is drawn, then the range is
        ' recalculated from the new VisibleRows.
        CalcTopRowIndex(ScrollV.Value)
        UpdateScrollbarMax()
        Try
            Dim G As Graphics = Graphics.FromImage(GridBitmap)
            ' Cleared even for an empty list, so rows removed since the last draw disappear.
            G.Clear(BodyBG)
            If Count() = 0 Then
                G.Dispose()
                Exit Sub
            End If
            PicDisplay.SuspendLayout()
            Dim RowsToDraw As Integer = VisibleRows
            ' Clamps so the last page is full: with 50 rows, 12 visible and TopRowIndex 45, the
            ' top becomes 38 and rows 38 to 49 are drawn. If all rows fit, drawing starts at row
            ' 0.
            If RowsToDraw >= GridRows.Count Then
                RowsToDraw = GridRows.Count
                TopRowIndex = 0
            ElseIf TopRowIndex + RowsToDraw >= GridRows.Count Then
                TopRowIndex = GridRows.Count - RowsToDraw
            End If
            For I As Integer = 0 To RowsToDraw - 1
                ' Each row has its own handler, so one failing row does not stop the others.
                Try
                    DrawRow(G, I, GridRows.Item(I + TopRowIndex))
                Catch ex As Exception
                End Try
            Next
            G.Dispose()
            PicDisplay.ResumeLayout()
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
            PicDisplay.ResumeLayout()
        End Try
    End Sub
    ''' <summary>
    ''' Copies the parent's font when this control has none or when the size or name differs; a
    ''' difference only in style does not trigger a copy. It assigns MyBase.Font directly, bypassing
    ''' the shadowed setter and its ListIconWidth update.
    ''' </summary>
    Private Sub GetFontIfNeeded()
        Try
            If Parent IsNot Nothing Then
                If Font Is Nothing Then
                    MyBase.Font = Parent.Font
                ElseIf Parent.Font.Size <> Font.Size Then
                    MyBase.Font = Parent.Font
                ElseIf Parent.Font.Name <> Font.Name Then
                    MyBase.Font = Parent.Font
                End If
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub
    ''' <summary>
    ''' The view's client height less the header, which can be zero or negative in a very short
    ''' control.
    ''' </summary>
    Private Function GetRequiredBodyHeight() As Integer
        Dim Result As Integer = PicDisplay.ClientSize.Height
        If UseHeaderRow Then
            Result -= HeaderHeight()
        End If
        Return Result
    End Function
    ''' <summary>
    ''' Used by Ctrl-click: the row takes the focus without being selected, then its Selected flag
    ''' flips, so clicking a selected row deselects it while focusing it. It raises
    ''' SelectedIndexChanged and redraws each time.
    ''' </summary>
    Private Sub ToggleRowAndFocus(RowIndex As Integer, WithDeselect As Boolean)
        If RowIndex >= 0 And RowIndex < GridRows.Count Then
            Try
                If WithDeselect Then
                    DeselectAll(False)
                End If
                FocusRow(GridRows.ByIndex(RowIndex), False)
                ToggleRow(RowIndex)
                RaiseEvent SelectedIndexChanged(Me, New EventArgs)
                RedrawBody()
            Catch ex As Exception
                cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
            End Try
        End If
    End Sub
    ''' <summary>
    ''' X is ignored; only the vertical position picks the row.
    ''' </summary>
    Public Function GetItemAt(Y As Integer) As clsRow
        Return GetItemAt(0, Y)
    End Function
    Public Function GetItemAt(X As Integer, Y As Integer) As clsRow
        ' ValidOnly clamps into range, so a point below the last row returns the last row and one
        ' above the first returns the first; only an empty list gives Nothing.
        Dim RowIndex As Integer = RowIndexAt(Y, True)
        RowIndex = IsValidRow(RowIndex)
        If RowIndex >= 0 Then
            Return GridRows.Item(RowIndex)
        Else
            Return Nothing
        End If
    End Function
    Public Function RowIndexAt(Y As Integer, Optional ValidOnly As Boolean = False) As Integer
        ' Subtracting half a row before rounding with CInt makes the division land on the row the
        ' point falls in. With a 17-pixel header, 15-pixel rows and BitmapY 18, y 40 gives
        ' CInt(13.5 / 15) = 1 and BitmapRow CInt(1 / 15) = 0, so the result is TopRowIndex plus 1.
        Dim ScreenRow As Integer = CInt((Y - HeaderHeight() - RowHeight() / 2 - 2) / RowHeight())
        Dim BitmapRow As Integer = CInt((BitmapY - HeaderHeight()) / RowHeight())
        Dim RowIndex As Integer = ScreenRow - BitmapRow + TopRowIndex
        If ValidOnly Then
            RowIndex = RestrictToValid(RowIndex)
        End If
        Return RowIndex
    End Function
    Public Function RowIndexAt_ValidOnly(Y As Integer) As Integer
        Return RowIndexAt(Y, True)
    End Function
    ''' <summary>
    ''' Negative indexes are ignored, and redrawing is left to the caller.
    ''' </summary>
    Private Sub ToggleRow(RowIndex As Integer)
        If RowIndex >= 0 Then
            GridRows.Item(RowIndex).Selected = Not GridRows.Item(RowIndex).Selected
        End If
    End Sub
    ''' <summary>
    ''' Composites the header and body bitmaps onto PicDisplay's background image at the current
    ''' horizontal offset. It then records where the body went and refreshes PicDisplay and both
    ''' scrollbars.
    ''' </summary>
    Private Sub PaintGrid()
        Try
            CreateBackgroundIfNeeded()
            Dim G As Graphics = Graphics.FromImage(PicDisplay.BackgroundImage)
            G.Clear(BodyBG)
            Dim TopY As Integer = 0
            If UseHeaderRow Then
                ' The body starts one pixel below the header.
                TopY = HeaderHeight() + 1
            End If
            Dim BodyY As Integer = TopY
            Dim XOffset As Integer = 0
            If GridBitmap.Width > PicDisplay.ClientSize.Width Then
                Dim Overhang As Integer = GridBitmap.Width - PicDisplay.ClientSize.Width
                ' Value 1 counts as the left end; otherwise the offset is a whole percentage of
                ' the overhang. A 600-pixel bitmap in a 400-pixel view overhangs 200, and Value 50
                ' of RealMax 100 shifts it 100 pixels left.
                If ScrollH.Value = 1 Then
                    XOffset = 0
                Else
                    Dim Percent As Integer = CInt(ScrollH.Value / ScrollH.RealMax * 100)
                    Dim Shift As Single = CSng(Overhang / 100 * Percent)
                    XOffset = CInt(-Shift)
                End If
            Else
                XOffset = 0
                ' Resetting the bar raises its ValueChanged, which would call PaintGrid again; the
                ' suppression makes that handler skip.
                SuppressUpdate()
                ScrollH.Value = 1
                ResumeUpdate()
            End If
            CanvasXLoc = XOffset
            G.DrawImage(GridBitmap, CanvasXLoc, BodyY)
            ' Recorded for RowIndexAt, which needs the body's position to map a click to a row.
            BitmapY = BodyY
            ' Drawn after the body with the same offset, so titles line up with their columns.
            If UseHeaderRow Then
                G.DrawImage(HeaderBitmap, XOffset, 0)
            End If
            G.Dispose()
            PicDisplay.Refresh()
            ScrollV.Refresh()
            ScrollH.Refresh()
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub
    ''' <summary>
    ''' Draws one row at line ListIndex of the body bitmap, with colours chosen from selection,
    ''' focus, row and cell settings. For each cell it draws the background, icon and text, plus a
    ''' fade at the right edge when the text overflows a fixed-width column, then the focus frame.
    ''' It also stores the row's bounds and fills in missing cell alignments.
    ''' </summary>
    Private Sub DrawRow(G As Graphics, ListIndex As Integer, Row As clsRow)
        Dim CellText As String
        Dim IconBitmap As Bitmap
        Dim LastIconName As String
        Dim CellFont, RowFont As System.Drawing.Font
        Dim X, Y, Offset, ColNum As Integer
        Dim BG, FG As Color
        Dim BGBrush, FGBrush, CellBGBrush, RowFade1, RowFade2, RowFade3, Fade1, Fade2, Fade3, TextBrush As SolidBrush
        Dim FocusPen As Pen
        Dim RowRect As Rectangle
        Dim CellWidth As Integer
        Try
            CellText = ""
            ' The icon area scales with the row: 15-pixel rows give a 13 by 14 icon bitmap, which
            ' is reused across cells and disposed at the end.
            IconBitmap = New Bitmap(RowHeight() - 2, RowHeight() - 1)
            LastIconName = ""
            CellFont = MyBase.Font
            RowFont = MyBase.Font
            ' Single-bit text has no blended edge pixels, so no text pixel mixes with the magenta
            ' background of a transparent list.
            If mvarTransparent Then
                G.TextRenderingHint = Drawing.Text.TextRenderingHint.SingleBitPerPixelGridFit
            Else
                G.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
            End If
            G.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            X = 0
            Y = RowHeight() * ListIndex
            ColNum = 0
            BG = Row.BG
            FG = Row.FG
            ' Empty row colours fall back to the control colours.
            If BG = Color.Empty Then
                BG = BackColor
            End If
            If FG = Color.Empty Then
                FG = ForeColor
            End If
            ' Selected rows use the active highlight only while the control has focus and the
            ' inactive pair otherwise, which is why the focus handlers redraw the body.
            If Row.Selected Then
                If Focused Then
                    BG = SelectedRowBG
                    FG = SelectedRowFG
                Else
                    BG = SelectedRowInactiveBG
                    FG = SelectedRowInactiveFG
                End If
            Else
                If BG = Color.Empty Then
                    BG = BodyBG
                End If
                If FG = Color.Empty Then
                    FG = BodyFG
                End If
            End If
            BGBrush = New SolidBrush(BG)
            FGBrush = New SolidBrush(FG)
            CellBGBrush = New SolidBrush(BG)
            ' Fade brushes at alpha 100, 170 and 230 of the row colour, drawn as three strips that
            ' grow more opaque towards the column edge.
            RowFade1 = New SolidBrush(Color.FromArgb(100, BG))
            RowFade2 = New SolidBrush(Color.FromArgb(170, BG))
            RowFade3 = New SolidBrush(Color.FromArgb(230, BG))
            Fade1 = RowFade1
            Fade2 = RowFade2
            Fade3 = RowFade3
            TextBrush = FGBrush
            FocusPen = New Pen(FocusFrameColor, 1)
            FocusPen.DashStyle = Drawing2D.DashStyle.Dot
            ' The rectangle starts a pixel above the row and is stored as Row.Bounds in bitmap
            ' coordinates; the drag highlight and the accessibility bounds use it later.
            RowRect = New Rectangle(0, Y - 1, GridBitmap.Width - 1, RowHeight())
            G.FillRectangle(BGBrush, RowRect)
            Row.Bounds = RowRect
            Dim TextWidth As Integer = 0
            Dim IconWidth As Integer = 0
            If Row.RowFont IsNot Nothing Then
                ' A row or cell font whose name contains "microsoft sans" is treated as no choice,
                ' and the list font is used instead.
                If Not Row.RowFont.Name.ToLower.Contains("microsoft sans") Then
                    RowFont = Row.RowFont
                Else
                    RowFont = Font
                End If
            Else
                RowFont = Font
            End If
            Dim C As clsCell
            For I As Integer = 0 To Row.Cells.Count - 1
                C = Row.Cells.Item(I)
                If C IsNot Nothing Then
                    IconWidth = 0
                    ' Alignment 0 means unset. The cell takes its header column's alignment when a
                    ' header exists, otherwise the row default, and keeps it.
                    If C.Alignment = 0 Then
                        If UseHeaderRow And Header.Cells.Count > ColNum Then
                            C.Alignment = Header.Cells.Item(ColNum).Alignment
                        Else
                            C.Alignment = Row.DefaultAlignment
                        End If
                    End If
                    CellText = C.Text
                    ' Line breaks and tabs become spaces, so the text stays on one line.
                    CellText = cText.CRLFToSpaces(CellText)
                    CellText = CellText.Replace(vbTab, "   ")
                    ' Half the padding sits before the cell.
                    X += CInt(mvarWidthPadding / 2)
                    If C.HasIcon Then
                        If C.Icon IsNot Nothing Then
                            ' The icon is redrawn only when its name differs from the previous
                            ' icon cell's, so consecutive cells with the same icon reuse the
                            ' bitmap.
                            If C.IconName <> LastIconName Then
                                Dim IconG As Graphics = Graphics.FromImage(IconBitmap)
                                IconG.DrawImage(C.Icon, 0, CInt(RowPadding / 2), IconBitmap.Width, IconBitmap.Height)
                                IconG.Dispose()
                                LastIconName = C.IconName
                            End If
                            ' Two extra pixels separate the icon from the text.
                            IconWidth = IconBitmap.Width + 2
                        Else
                            cLog.Add("icon " & C.IconName & " is not in the resource file.")
                        End If
                    End If
                    If C.Font IsNot Nothing Then
                        If Not C.Font.Name.ToLower.Contains("microsoft sans") Then
                            CellFont = C.Font
                        Else
                            CellFont = RowFont
                        End If
                    Else
                        CellFont = RowFont
                    End If
                    TextWidth = CInt(G.MeasureString(CellText, CellFont).Width + IconWidth)
                    ' Cells beyond the measured columns are not drawn.
                    If ColNum < ColWidths.Count Then
                        CellWidth = CInt(ColWidths(ColNum).Width)
                        ' Selected rows use the row's text colour and ignore each cell's own
                        ' colour.
                        If AllowSelectableRows And Row.Selected Then
                            TextBrush = FGBrush
                        ElseIf C.FG = Color.Empty Then
                            TextBrush = FGBrush
                        Else
                            TextBrush = New SolidBrush(C.FG)
                        End If
                        ' A cell with its own background gets fades in that colour and, unless the
                        ' list is transparent, a fill of the cell's width.
                        If C.BG <> Color.Empty Then
                            Fade1 = New SolidBrush(Color.FromArgb(100, C.BG))
                            Fade2 = New SolidBrush(Color.FromArgb(170, C.BG))
                            Fade3 = New SolidBrush(Color.FromArgb(230, C.BG))
                            If Not mvarTransparent Then
                                CellBGBrush.Dispose()
                                CellBGBrush = New SolidBrush(C.BG)
                                G.FillRectangle(CellBGBrush, X, Y, CellWidth, RowHeight() - 1)
                            End If
                        Else
                            ' Otherwise the row background is repainted from the cell to the right
                            ' edge, which covers any text from earlier cells that ran into this
                            ' one.
                            G.FillRectangle(BGBrush, CSng(X - mvarWidthPadding / 2), CSng(Y), CSng(GridBitmap.Width - (X + mvarWidthPadding / 2)), CSng(RowHeight() - 1))
                            Fade1 = RowFade1
                            Fade2 = RowFade2
                            Fade3 = RowFade3
                        End If
                        ' Alignment applies only when the text fits; wider text starts at the left
                        ' edge.
                        If TextWidth < CellWidth Then
                            Offset = GetOffset(ColNum, TextWidth, C.Alignment)
                        Else
                            Offset = 0
                        End If
                        If C.HasIcon Then
                            G.DrawImage(IconBitmap, X + Offset + 1, Y)
                        End If
                        G.DrawString(CellText, CellFont, TextBrush, X + Offset + IconWidth, CInt(Y + RowPadding / 2))
                        ' Example: X 6, CellWidth 100 and padding 12 place 3-pixel strips at 109,
                        ' 112 and 115, ending at 118, where the next cell's text begins.
                        If Not AutoColumnWidths AndAlso TextWidth > CellWidth Then
                            G.FillRectangle(Fade1, X + CellWidth + mvarWidthPadding - 9, Y, 3, RowHeight() - 1)
                            G.FillRectangle(Fade2, X + CellWidth + mvarWidthPadding - 6, Y, 3, RowHeight() - 1)
                            G.FillRectangle(Fade3, X + CellWidth + mvarWidthPadding - 3, Y, 3, RowHeight() - 1)
                        End If
                        ' Per-cell brushes are disposed here; the shared ones are disposed in the
                        ' Finally block.
                        If TextBrush IsNot FGBrush Then TextBrush.Dispose()
                        If Fade1 IsNot RowFade1 Then
                            Fade1.Dispose()
                            Fade2.Dispose()
                            Fade3.Dispose()
                        End If
                    End If
                    ' The other half of the padding follows the cell.
                    X = CInt(X + (CellWidth + mvarWidthPadding / 2))
                End If
                ColNum += 1
            Next
            ' Fills the rest of the row after the last cell.
            If Not mvarTransparent Then
                G.FillRectangle(BGBrush, CSng(X - mvarWidthPadding / 2), CSng(Y), CSng(GridBitmap.Width - (X + mvarWidthPadding / 2)), CSng(RowHeight() - 1))
            End If
            ' ListIndex plus TopRowIndex is the row's position in GridRows.
            If AllowSelectableRows AndAlso ListIndex + TopRowIndex = mvarFocusedIndex Then
                If FullRowSelect Then
                    G.DrawRectangle(FocusPen, 0, Y, GridBitmap.Width - 1, RowHeight() - 1)
                Else
                    Try
                        G.DrawRectangle(FocusPen, 0.0F, CSng(Y), ColWidths(0).Width, CSng(RowHeight() - 1))
                    Catch ex As Exception
                        cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
                    End Try
                End If
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        Finally
            ' Runs on success and on failure, so the icon bitmap, brushes and pen made for this
            ' row are released.
            If IconBitmap IsNot Nothing Then IconBitmap.Dispose()
            If BGBrush IsNot Nothing Then BGBrush.Dispose()
            If FGBrush IsNot Nothing Then FGBrush.Dispose()
            If CellBGBrush IsNot Nothing Then CellBGBrush.Dispose()
            If RowFade1 IsNot Nothing Then RowFade1.Dispose()
            If RowFade2 IsNot Nothing Then RowFade2.Dispose()
            If RowFade3 IsNot Nothing Then RowFade3.Dispose()
            If FocusPen IsNot Nothing Then FocusPen.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' One row plus 2 pixels when a header is used: 15-pixel rows give 17.
    ''' </summary>
    Private Function GetRequiredHeaderHeight() As Integer
        Dim Result As Integer = 0
        If UseHeaderRow Then
            Result += RowHeight() + 2
        End If
        Return Result
    End Function
    ''' <summary>
    ''' Only sets the flag; it neither redraws nor raises SelectedIndexChanged.
    ''' </summary>
    Public Sub SelectRow(RowIndex As Integer)
        Try
            If Not AllowSelectableRows Then
                Exit Sub
            End If
            If RowIndex >= 0 And RowIndex < GridRows.Count Then
                GridRows.Item(RowIndex).Selected = True
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub
    ''' <summary>
    ''' An unknown key is logged rather than thrown.
    ''' </summary>
    Public Sub FocusRowByKey(Key As String, Optional WithSelect As Boolean = True)
        Try
            Dim R As clsRow = GridRows.ByKey(Key)
            FocusRow(R, WithSelect)
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub
    Public Sub FocusRowByID(ID As Integer, Optional WithSelect As Boolean = True)
        Try
            Dim R As clsRow = GridRows.ByID(ID)
            FocusRow(R, WithSelect)
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub
    ''' <summary>
    ''' Passing Nothing clears the focus. Other selections, the scroll position and the screen are
    ''' left alone, and no event is raised.
    ''' </summary>
    Public Sub FocusRow(R As clsRow, Optional WithSelect As Boolean = True)
        If R Is Nothing Then
            mvarFocusedIndex = -1
            Exit Sub
        End If
        mvarFocusedIndex = R.Index
        If WithSelect Then
            Try
                R.Selected = True
            Catch ex As Exception
                cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Skips sorting, and can first put back the index saved by StoreFocused.
    ''' </summary>
    Public Sub DrawGrid(RestoreFocused As Boolean)
        If RestoreFocused Then
            mvarFocusedIndex = FocusedRowIndexBackup
        End If
        RedrawNoSort()
    End Sub
    ''' <summary>
    ''' Sorts first if GridRows flags it, as SetupSort does.
    ''' </summary>
    Public Sub DrawGrid()
        If GridRows.NeedsSort Then
            Sort()
        End If
        RedrawNoSort()
    End Sub
    ''' <summary>
    ''' Re-measuring before drawing keeps header and body columns the same width.
    ''' </summary>
    Private Sub RedrawNoSort()
        MeasureColumns()
        If UseHeaderRow Then
            DrawHeader()
        End If
        RedrawBody()
    End Sub
    Private Function HeaderResizeRequired() As Boolean
        If HeaderBitmap Is Nothing Then
            Return True
        ElseIf HeaderBitmap.Height <> GetRequiredHeaderHeight() Or HeaderBitmap.Width <> GridWidthRequired Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Compared against the current body height and GridWidthRequired, so a resize or a column
    ''' change forces a new bitmap.
    ''' </summary>
    Private Function BodyResizeRequired() As Boolean
        If GridBitmap Is Nothing Then
            Return True
        ElseIf GridBitmap.Height <> GetRequiredBodyHeight() Or GridBitmap.Width <> GridWidthRequired Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Draws the titles into HeaderBitmap. For each header cell it fills from the current x to the
    ''' right edge, draws the aligned title, then a dark and a light line at the column's right
    ''' edge. It needs one ColWidths entry per header cell, which MeasureColumns provides.
    ''' </summary>
    Private Sub DrawHeader()
        GetFontIfNeeded()
        If HeaderResizeRequired() Then
            ResizeHeader()
        End If
        Try
            Dim CellText As String
            Dim G As Graphics = Graphics.FromImage(HeaderBitmap)
            Dim DarkPen As New Pen(Color.Gray, 1)
            Dim LightPen As New Pen(Color.LightGray, 1)
            Dim HeaderFont As System.Drawing.Font = Font
            Dim CellFont As System.Drawing.Font = Font
            If Header.RowFont IsNot Nothing AndAlso Not Header.RowFont.Name.ToLower.Contains("microsoft sans") Then
                HeaderFont = Header.RowFont
            End If
            If mvarTransparent Then
                G.TextRenderingHint = Drawing.Text.TextRenderingHint.SingleBitPerPixelGridFit
            Else
                ' Header text is anti-aliased without ClearType, unlike the body.
                G.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit
            End If
            G.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            G.Clear(ListHeaderBG)
            Dim X As Single = 0
            Dim Y As Single = 1
            Dim ColNum As Integer = 0
            Dim Offset As Integer
            Dim C As clsCell
            For I As Integer = Header.Cells.FirstIndex To Header.Cells.LastIndex
                C = Header.Cells.Item(I)
                If C.Font IsNot Nothing Then
                    If Not C.Font.Name.ToLower.Contains("microsoft sans") Then
                        CellFont = C.Font
                    Else
                        CellFont = HeaderFont
                    End If
                Else
                    CellFont = HeaderFont
                End If
                If C.Alignment = 0 Then
                    C.Alignment = Header.DefaultAlignment
                End If
                CellText = C.Text
                ' Each pass resets everything right of the current x, so a long title from the
                ' previous column is covered where this column begins.
                G.FillRectangle(HeaderBGBrush, X, Y, HeaderBitmap.Width - X, CSng(HeaderHeight()))
                Offset = GetOffset(ColNum, CInt(G.MeasureString(CellText, CellFont).Width), C.Alignment)
                X = CSng(X + mvarWidthPadding / 2)
                G.DrawString(CellText, CellFont, mvarHeaderFGBrush, X + Offset, CInt(Y + RowPadding / 2))
                X = CSng(X + (ColWidths(ColNum).Width + mvarWidthPadding / 2))
                ' Dark then light one-pixel lines form the column divider.
                G.DrawLine(DarkPen, X, Y, X, Y + RowHeight())
                G.DrawLine(LightPen, X + 1, Y, X + 1, Y + RowHeight())
                ColNum += 1
            Next
            G.FillRectangle(HeaderBGBrush, X, Y, HeaderBitmap.Width - X, CSng(HeaderHeight()))
            G.Dispose()
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub
    ''' <summary>
    ''' Left and None give 0, Right gives the spare width and Centre half of it, each at least 2. A
    ''' 100-pixel column with 60-pixel text gives 40 or 20, and with 99-pixel text gives 2.
    ''' </summary>
    Private Function GetOffset(Col As Integer, TextWidth As Integer, Align As CellAlignment) As Integer
        If Align = CellAlignment.Left Or Align = CellAlignment.None Then
            Return 0
        ElseIf Align = CellAlignment.Right Then
            Dim RightOffset As Integer = CInt(ColWidths(Col).Width - TextWidth)
            If RightOffset < 2 Then
                Return 2
            Else
                Return RightOffset
            End If
        Else
            Dim CentreOffset As Integer = CInt((ColWidths(Col).Width - TextWidth) / 2)
            If CentreOffset < 2 Then
                Return 2
            Else
                Return CentreOffset
            End If
        End If
    End Function
    Private Sub ClearBGandHG()
        Try
            Dim HeaderG As Graphics = Graphics.FromImage(HeaderBitmap)
            HeaderG.Clear(ListHeaderBG)
            HeaderG.Dispose()
            Dim BodyG As Graphics = Graphics.FromImage(GridBitmap)
            BodyG.Clear(BodyBG)
            BodyG.Dispose()
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub
    ''' <summary>
    ''' Makes PicDisplay's background image match its client size, using 50 by 50 when the client
    ''' area is empty or creation fails.
    ''' </summary>
    Private Sub CreateBackgroundIfNeeded()
        Try
            Dim NeedsNew As Boolean = False
            If PicDisplay.BackgroundImage Is Nothing Then
                NeedsNew = True
            ElseIf PicDisplay.BackgroundImage.Width <> PicDisplay.ClientSize.Width Then
                NeedsNew = True
            ElseIf PicDisplay.BackgroundImage.Height <> PicDisplay.ClientSize.Height Then
                NeedsNew = True
            End If
            If NeedsNew Then
                If PicDisplay.ClientSize.Width < 1 Or PicDisplay.ClientSize.Height < 1 Then
                    PicDisplay.BackgroundImage = New Bitmap(50, 50)
                Else
                    PicDisplay.BackgroundImage = New Bitmap(PicDisplay.ClientSize.Width, PicDisplay.ClientSize.Height)
                End If
            End If
        Catch ex As Exception
            PicDisplay.BackgroundImage = New Bitmap(50, 50)
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub
    ''' <summary>
    ''' Only records the order and flags GridRows; Sort or the next DrawGrid does the reordering.
    ''' </summary>
    Public Sub SetupSort(ColNum As Integer, Order As SortOrder)
        CurrentSortCol = ColNum
        CurrentSort = Order
        KeepSorted = True
        GridRows.NeedsSort = True
    End Sub
    ''' <summary>
    ''' Copies the rows out, sorts them with clsRowComparer on the chosen column and order, then
    ''' rebuilds GridRows in that order. Focus is cleared because positions change. Array.Sort is
    ''' not stable, so rows the comparer ranks equal may swap places.
    ''' </summary>
    Private Sub SortRowsOnColumn(ColNum As Integer, Order As SortOrder)
        Dim Rows(GridRows.Count - 1) As clsRow
        Dim Comparer As clsRowComparer
        For I As Integer = 0 To GridRows.Count - 1
            Rows(I) = GridRows.Item(I)
        Next
        Comparer = New clsRowComparer
        Comparer.SortOrder = Order
        Comparer.SortCol = ColNum
        Try
            Array.Sort(Of clsRow)(Rows, Comparer)
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
        mvarPreviouslyFocused = -1
        mvarFocusedIndex = -1
        GridRows.Clear()
        ' Only GridRows' counter is raised here; the control's own counter is not, so each re-add
        ' still updates the scroll range.
        GridRows.SuppressUpdate()
        For Each R As clsRow In Rows
            ' Re-adding keeps each row's DefaultAlignment and sets its Index to its new position.
            Add(R, R.DefaultAlignment)
        Next
        ' Resets GridRows' counter to zero instead of stepping it down.
        GridRows.ClearSuppressCount()
        GridRows.RenumberRows()
    End Sub
    Public Sub Sort()
        ' Checks only the first row's cell count before sorting.
        If KeepSorted AndAlso GridRows.Count > 0 AndAlso GridRows.Item(0).Cells.Count >= CurrentSortCol Then
            SortRowsOnColumn(CurrentSortCol, CurrentSort)
        End If
    End Sub
    ''' <summary>
    ''' Returns the column whose right edge lies within 3 pixels of the pointer in the header band,
    ''' else -1. Edges are scanned from the first column up to the one under the pointer, so a point
    ''' just right of an edge still finds it: with widths 80 and 120, padding 12 and no scroll, x 94
    ''' is in column 1 but matches edge 0 at 92.
    ''' </summary>
    Private Function MouseOnSplitter(MouseLoc As Point) As Integer
        If MouseLoc.Y > HeaderHeight() Then
            Return -1
        Else
            Dim Splitter As Integer = -1
            Dim ColNum As Integer = ColIndexAt(MouseLoc.X)
            If ColNum >= 0 Then
                Dim SplitX As Integer = CanvasXLoc
                For I As Integer = 0 To ColNum
                    SplitX = CInt(SplitX + (ColWidths(I).Width + mvarWidthPadding))
                    If MouseLoc.X >= SplitX - 3 And MouseLoc.X <= SplitX + 3 Then
                        Splitter = I
                        Exit For
                    End If
                Next
            End If
            Return Splitter
        End If
    End Function
    ''' <summary>
    ''' The same running sum of widths and padding as MouseOnSplitter, giving the edge's x in view
    ''' coordinates.
    ''' </summary>
    Private Function GetSplitterLoc(SplitterNumber As Integer) As Integer
        Dim SplitX As Integer = CanvasXLoc
        For I As Integer = 0 To SplitterNumber
            SplitX = CInt(SplitX + (ColWidths(I).Width + mvarWidthPadding))
        Next
        Return SplitX
    End Function
    Public Function GetEnumerator() As IEnumerator(Of clsRow) Implements IEnumerable(Of clsRow).GetEnumerator
        Return GridRows.GetEnumerator()
    End Function
    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
        Return GridRows.GetEnumerator()
    End Function
    ''' <summary>
    ''' Every change of ScrollV.Value, whether from code or from the user, redraws the body.
    ''' </summary>
    Private Sub ScrollV_ValueChanged(sender As Object, e As EventArgs) Handles ScrollV.ValueChanged
        RedrawBody()
    End Sub
    ''' <summary>
    ''' Example: 50 rows, 12 visible and scroll value 45 give 39; when all rows fit, the top is 0.
    ''' </summary>
    Private Sub CalcTopRowIndex(ScrollValue As Integer)
        If GridRows.Count < VisibleRows Then
            TopRowIndex = 0
            Exit Sub
        End If
        TopRowIndex = ScrollValue
        If TopRowIndex + VisibleRows >= GridRows.Count Then
            TopRowIndex = GridRows.Count - VisibleRows + 1
        End If
        If TopRowIndex < 0 Then
            TopRowIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' Taken from the header bitmap, so it reflects the last ResizeHeader.
    ''' </summary>
    Private Function HeaderHeight() As Integer
        If UseHeaderRow Then
            Return HeaderBitmap.Height
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Under Mono the docked panel of a list on a tab not yet shown takes its size only when the
    ''' tab is shown, after the list's own resize, so the panel's resize lays the view out too.
    ''' </summary>
    Private Sub ListControl_Resize(sender As Object, e As EventArgs) Handles Me.Resize, PanelMain.Resize
        RepositionControls()
        CreateBackgroundIfNeeded()
        DrawGrid()
    End Sub
    ''' <summary>
    ''' PicDisplay is reduced by both scrollbar sizes whether or not the bars are visible.
    ''' </summary>
    Private Sub RepositionControls()
        ScrollV.Top = 0
        ScrollV.Left = PanelMain.Width - ScrollbarWidth
        ScrollV.Height = PanelMain.Height - ScrollbarHeight
        ScrollH.Left = 0
        ScrollH.Top = PanelMain.Height - ScrollbarHeight
        ScrollH.Width = PanelMain.Width - ScrollbarWidth
        PicDisplay.Location = New Point(0, 0)
        PicDisplay.Size = New Size(PanelMain.Width - ScrollbarWidth, PanelMain.Height - ScrollbarHeight)
    End Sub
    ''' <summary>
    ''' Returns the column containing x, counting from CanvasXLoc: with widths 80 and 120 and
    ''' padding 12, x 150 gives 1 and x 300 gives -1.
    ''' </summary>
    Private Function ColIndexAt(MouseX As Integer) As Integer
        Dim ColX As Integer = CanvasXLoc
        Dim ColNum As Integer = 0
        For Each W As SizeF In ColWidths
            ColX += CInt(W.Width + mvarWidthPadding)
            If MouseX <= ColX Then
                Return ColNum
            End If
            ColNum += 1
        Next
        Return -1
    End Function
    Public ReadOnly Property FirstIndex As Integer
        Get
            Return GridRows.FirstIndex
        End Get
    End Property
    Public ReadOnly Property LastIndex As Integer
        Get
            Return GridRows.LastIndex
        End Get
    End Property
    Public ReadOnly Property RowCount As Integer
        Get
            Return GridRows.Count
        End Get
    End Property
    Public ReadOnly Property Row(RowIndex As Integer) As clsRow
        Get
            Return GridRows.Item(RowIndex)
        End Get
    End Property
    ''' <summary>
    ''' Clears the focus before deselecting.
    ''' </summary>
    Public Sub DeselectAllAndDefocus(Optional WithRedraw As Boolean = False)
        mvarFocusedIndex = -1
        DeselectAll(WithRedraw)
    End Sub
    ''' <summary>
    ''' Raises no event.
    ''' </summary>
    Public Sub DeselectAll(Optional WithRedraw As Boolean = False)
        For I As Integer = 0 To GridRows.Count - 1
            GridRows.Item(I).Selected = False
        Next
        If WithRedraw Then
            RedrawBody()
        End If
    End Sub
    ''' <summary>
    ''' Passes the invalidated area on to PicDisplay and both scrollbars, so they repaint with the
    ''' control.
    ''' </summary>
    Private Sub ListControl_Invalidated(sender As Object, e As InvalidateEventArgs) Handles Me.Invalidated
        PicDisplay.Invalidate(e.InvalidRect)
        ScrollV.Invalidate(e.InvalidRect)
        ScrollH.Invalidate(e.InvalidRect)
    End Sub
    ''' <summary>
    ''' Moves the focus down, stopping at the last row; a result below 0 leaves the focus alone.
    ''' EnsureFocusedVisible scrolls if needed, which redraws through ScrollV.
    ''' </summary>
    Private Sub IncrementFocused(HowMuch As Integer)
        Try
            ' With no rows, the focus is cleared and the NoFocus check then ends the call.
            If NoRows() Then
                FocusedItem = Nothing
            End If
            If NoFocus() Then
                Exit Sub
            End If
            Dim NewIndex As Integer = FocusedRow.Index + HowMuch
            If NewIndex >= 0 Then
                If NewIndex >= GridRows.Count Then
                    NewIndex = GridRows.Count - 1
                End If
                FocusedItem = GridRows.ByIndex(NewIndex)
                EnsureFocusedVisible()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub
    Private Function NoRows() As Boolean
        If GridRows.Count = 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    Private Function NoFocus() As Boolean
        If FocusedRow Is Nothing Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Moves the focus up, stopping at row 0, and scrolls it into view.
    ''' </summary>
    Private Sub DecrementFocused(HowMuch As Integer)
        If NoRows() Then
            FocusedItem = Nothing
        End If
        If Not NoFocus() Then
            Dim NewIndex As Integer = FocusedRow.Index - HowMuch
            If NewIndex < 0 Then
                NewIndex = 0
            End If
            FocusedItem = GridRows.ByIndex(NewIndex)
            EnsureFocusedVisible()
        End If
    End Sub
    Private Sub EnsureFocusedVisible()
        EnsureVisible(FocusedIndex)
    End Sub
    Public Sub EnsureVisibleByKey(Key As String)
        EnsureVisible(GridRows.IndexOfKey(Key))
    End Sub
    Public Sub EnsureVisibleByRow(Row As clsRow)
        If Row IsNot Nothing Then
            Try
                Dim RowIndex As Integer = GridRows.IndexOfItem(Row)
                EnsureVisible(RowIndex)
            Catch ex As Exception
                cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Scrolls by setting ScrollV.Value, which redraws. A row counts as visible only above the last
    ''' view line. Example: TopRowIndex 10, 12 visible rows and row 25 give Diff 3 and a new top of
    ''' 14, capped at the row count minus VisibleRows.
    ''' </summary>
    Public Sub EnsureVisible(RowIndex As Integer)
        Try
            If VisibleRows >= GridRows.Count Then
                ' If every row fits, scroll to the top.
                ScrollV.Value = ScrollV.Minimum
            ElseIf Not (RowIndex < 0 Or RowIndex >= GridRows.Count) AndAlso Not (RowIndex >= TopRowIndex And RowIndex < TopRowIndex + VisibleRows - 1) Then
                If RowIndex < TopRowIndex Then
                    ' A row above the view becomes the top row.
                    ScrollV.Value = RowIndex
                ElseIf RowIndex = GridRows.Count Then
                    ScrollV.Value = ScrollV.Maximum
                ElseIf RowIndex >= TopRowIndex + VisibleRows - 1 Then
                    Dim Diff As Integer = RowIndex - TopRowIndex - VisibleRows
                    Dim NewTop As Integer = TopRowIndex + Diff + 1
                    If NewTop > GridRows.Count - VisibleRows Then
                        NewTop = GridRows.Count - VisibleRows
                    End If
                    ScrollV.Value = NewTop
                End If
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub
    Private Function IndexFromKey(Key As String) As Integer
        Dim Result As Integer = -1
        If GridRows.ContainsKey(Key) Then
            Result = GridRows.ByKey(Key).Index
        End If
        Return Result
    End Function
    ''' <summary>
    ''' CalcTopRowIndex clamps the requested row before it becomes the scroll value. That change
    ''' already redraws, and RedrawBody then draws once more.
    ''' </summary>
    Public Sub MakeTop(RowIndex As Integer)
        CalcTopRowIndex(RowIndex)
        ScrollV.Value = TopRowIndex
        RedrawBody()
    End Sub
    ''' <summary>
    ''' Order matters: the font is checked, suppression is cleared, the body bitmap is drawn, every
    ''' Index is renumbered to its position, and only then is the result copied to the screen.
    ''' </summary>
    Public Sub RedrawBody()
        GetFontIfNeeded()
        ClearSuppressCount()
        DrawBodyInternal()
        UpdateRowIndices()
        PaintGrid()
    End Sub
    ''' <summary>
    ''' Keeps each row's Index equal to its position after adds, deletes, inserts and sorts;
    ''' FocusRow and FocusedRow rely on it.
    ''' </summary>
    Private Sub UpdateRowIndices()
        For I As Integer = 0 To GridRows.Count - 1
            GridRows.Item(I).Index = I
        Next
    End Sub
    Private Sub ResetMouseCursor()
        If Cursor <> Cursors.Default Then
            Cursor = Cursors.Default
        End If
    End Sub
    ''' <summary>
    ''' A right press focuses and selects the row under the pointer, replacing a single selection
    ''' but adding to a larger one. A left press in the header starts a splitter drag or sorts on
    ''' the column. A left press in the body clears everything on empty space, selects a Shift
    ''' range, toggles with Ctrl, defers deselection on a selected row, or otherwise selects just
    ''' that row.
    ''' </summary>
    Private Sub PicDisplay_MouseDown(sender As Object, e As MouseEventArgs) Handles PicDisplay.MouseDown
        DeselectIfNotDragging = False
        DragFromPoint = e.Location
        DoingWhat = MouseTask.None
        Try
            If e.Button = MouseButtons.Right And AllowSelectableRows Then
                ' Clamped into range, so the nearest row is taken when the pointer is past the
                ' rows.
                Dim RowIndex As Integer = RowIndexAt(e.Y, True)
                RowIndex = RestrictToValid(RowIndex)
                If RowIndex >= 0 Then
                    If SelectedRows.Count = 1 Then
                        DeselectAll(False)
                    End If
                    FocusRow(GridRows.ByIndex(RowIndex), True)
                    RedrawBody()
                End If
            ElseIf e.Button = MouseButtons.Left And AllowFormMoving And Not AllowSelectableRows And e.Y > HeaderHeight() Then
                ' A list with non-selectable rows and AllowFormMoving hands a body press to the
                ' host for moving its form.
                RaiseEvent StartFormMove()
            ElseIf e.Button = MouseButtons.Left And e.Y < HeaderHeight() Then
                ' A splitter hit starts a column resize.
                CurrentSplitter = MouseOnSplitter(e.Location)
                If CurrentSplitter >= 0 Then
                    DoingWhat = MouseTask.Splittermove
                    ' Starting a resize freezes every other column at its current width and
                    ' switches automatic widths off, so MeasureColumns keeps those widths while
                    ' the dragged column changes.
                    If AutoColumnWidths Then
                        For I As Integer = 0 To Header.Cells.Count - 1
                            If I <> CurrentSplitter Then
                                Header.Cells.Item(I).FixedWidth = CInt(ColWidths(I).Width)
                            End If
                        Next
                        AutoColumnWidths = False
                    End If
                Else
                    ' A header click outside a splitter is marked Ignore, so MouseUp does not
                    ' select a row.
                    Dim ColNum As Integer = ColIndexAt(e.X)
                    DoingWhat = MouseTask.Ignore
                    If ColNum >= 0 And AllowUserSorting Then
                        ' Clicking the sorted column again flips its order; a new column starts
                        ' ascending.
                        If ColNum = CurrentSortCol Then
                            If CurrentSort = SortOrder.Ascending Then
                                CurrentSort = SortOrder.Descending
                            Else
                                CurrentSort = SortOrder.Ascending
                            End If
                        Else
                            CurrentSort = SortOrder.Ascending
                        End If
                        SetupSort(ColNum, CurrentSort)
                        Sort()
                        RedrawBody()
                    ElseIf AllowFormMoving Then
                        RaiseEvent StartFormMove()
                    End If
                End If
            ElseIf e.Button = MouseButtons.Left Then
                ' Because RowIndexAt clamps into range, a negative result here means the list is
                ' empty.
                Dim RowIndex As Integer = IsValidRow(RowIndexAt(e.Y, True))
                If RowIndex < 0 Then
                    DeselectAllAndDefocus(True)
                    TempFirstSelected = -1
                    DoingWhat = MouseTask.HighlightRect
                    DeselectIfNotDragging = True
                ElseIf AllowSelectableRows Then
                    ' Example: anchor 3 and a Shift press on row 7 select rows 3 to 7, while a
                    ' press on row 1 selects 3, 2 and 1. The range replaces any previous
                    ' selection.
                    If modMy.MyComputer.Keyboard.ShiftKeyDown Then
                        If AllowMultiSelect And TempFirstSelected > -1 Then
                            DoingWhat = MouseTask.Multiselect
                            DeselectAll(False)
                            SelectRow(TempFirstSelected)
                            Dim StepDir As Integer = 1
                            If RowIndex >= GridRows.Count Then
                                RowIndex = GridRows.Count - 1
                            End If
                            If RowIndex < TempFirstSelected Then
                                StepDir = -1
                            Else
                                StepDir = 1
                            End If
                            For I As Integer = TempFirstSelected To RowIndex Step StepDir
                                Try
                                    GridRows.Item(I).Selected = True
                                Catch ex As Exception
                                    cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
                                End Try
                            Next
                            RedrawBody()
                        End If
                    ElseIf modMy.MyComputer.Keyboard.CtrlKeyDown Then
                        If RowIndex >= 0 Then
                            ToggleRowAndFocus(RowIndex, False)
                        End If
                    ElseIf SelectedRows.Count > 0 And SelectedRows.Contains(GridRows.ByIndex(RowIndex).Key) Then
                        DeselectIfNotDragging = True
                        If RowIndex >= 0 Then
                            FocusRow(GridRows.ByIndex(RowIndex), True)
                        End If
                    ElseIf RowIndex >= 0 Then
                        ' A plain press selects only this row.
                        DeselectAllAndDefocus(False)
                        FocusRow(GridRows.ByIndex(RowIndex), True)
                    End If
                End If
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub
    ''' <summary>
    ''' With no gesture active, it shows the resize cursor over splitters and turns a left-button
    ''' move of more than 3 pixels with rows selected into a drag. A rubber band reselects the rows
    ''' it covers, a started drag begins DoDragDrop, and a splitter drag resizes the column and
    ''' redraws.
    ''' </summary>
    Private Sub PicDisplay_MouseMove(sender As Object, e As MouseEventArgs) Handles PicDisplay.MouseMove
        Dim Task As MouseTask
        Dim RectSize As Size
        Try
            Task = DoingWhat
            Select Case Task
                Case MouseTask.None
                    If e.Y <= HeaderHeight() Then
                        If MouseOnSplitter(e.Location) >= 0 Then
                            Cursor = Cursors.SizeWE
                        Else
                            ResetMouseCursor()
                        End If
                    ElseIf e.Button = MouseButtons.Left AndAlso AllowDrop AndAlso SelectedRows.Count > 0 Then
                        ' The 3-pixel threshold keeps a slightly shaky click from starting a drag.
                        If Math.Abs(e.Location.X - DragFromPoint.X) > 3 Or Math.Abs(e.Location.Y - DragFromPoint.Y) > 3 Then
                            DoingWhat = MouseTask.StartedDrag
                        End If
                    Else
                        ResetMouseCursor()
                    End If
                Case MouseTask.HighlightRect
                    ResetMouseCursor()
                    If Math.Abs(e.Location.X - DragFromPoint.X) > 3 Or Math.Abs(e.Location.Y - DragFromPoint.Y) > 3 Then
                        ' Normalises the rectangle: dragging from (50, 80) to (20, 40) gives
                        ' origin (20, 40) and size 30 by 40.
                        RectSize.Height = e.Y - DragFromPoint.Y
                        RectSize.Width = e.X - DragFromPoint.X
                        Dim Origin As Point = DragFromPoint
                        If RectSize.Height < 0 Then
                            Origin.Y += RectSize.Height
                            RectSize.Height = 0 - RectSize.Height
                        End If
                        If RectSize.Width < 0 Then
                            Origin.X += RectSize.Width
                            RectSize.Width = 0 - RectSize.Width
                        End If
                        Dim SelRect As New Rectangle(Origin, RectSize)
                        DeselectAll(False)
                        Dim LastRow As Integer = -1
                        Dim ThisRow As Integer = -1
                        ThisRow = RowIndexAt(SelRect.Y, True)
                        SelectRow(ThisRow)
                        LastRow = ThisRow
                        ' Steps down the rectangle one row height at a time, selecting each row
                        ' position once.
                        For RowOffset As Integer = 0 To SelRect.Height - 1 Step RowHeight()
                            ThisRow = RowIndexAt(SelRect.Y + RowOffset, False)
                            If ThisRow <> LastRow Then
                                SelectRow(ThisRow)
                                LastRow = ThisRow
                            End If
                        Next
                        RedrawBody()
                    End If
                Case MouseTask.StartedDrag
                    If e.Button = MouseButtons.Left Then
                        DoingWhat = MouseTask.InDrag
                        Dim Data As New DataObject
                        ' The control itself is the drag data, so a drop target receives the
                        ' source list.
                        Data.SetData(Me)
                        RaiseEvent ItemDrag(Me, New DragEventArgs(Data, 0, e.X, e.Y, DragDropEffects.Move, DragDropEffects.Move))
                        ' DoDragDrop returns only when the drag ends.
                        DoDragDrop(Data, DragDropEffects.Move)
                    End If
                Case MouseTask.Splittermove
                    Cursor = Cursors.SizeWE
                    Dim MouseX As Integer = e.X
                    Dim SplitX As Integer = GetSplitterLoc(CurrentSplitter)
                    Dim Delta As Integer = MouseX - SplitX
                    ' Example: a 100-pixel column whose edge is at 112, with the mouse at 130,
                    ' becomes 118; zero or negative widths are ignored.
                    Dim NewWidth As Single = ColWidths(CurrentSplitter).Width + Delta
                    If Not (NewWidth <= 0) Then
                        Header.Cells.Item(CurrentSplitter).FixedWidth = CInt(NewWidth)
                    End If
                    ' RedrawNoSort re-measures, which applies the new FixedWidth to ColWidths.
                    RedrawNoSort()
            End Select
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub
    ''' <summary>
    ''' Stops drag auto-scrolling and ends a splitter drag or an ignored header click; any other
    ''' left release without Shift or Ctrl sets the final selection.
    ''' </summary>
    Private Sub PicDisplay_MouseUp(sender As Object, e As MouseEventArgs) Handles PicDisplay.MouseUp
        ScrollV.StopRepeatTimer()
        If e.Button = MouseButtons.Left Then
            Try
                Select Case DoingWhat
                    Case MouseTask.Splittermove
                        DoingWhat = MouseTask.None
                        If e.Button = MouseButtons.Left Then
                            RedrawNoSort()
                        End If
                    Case MouseTask.Ignore
                        DoingWhat = MouseTask.None
                    Case Else
                        ' Only a release without Shift or Ctrl finalises here; those presses did
                        ' their work on the way down.
                        If AllowSelectableRows AndAlso (Not modMy.MyComputer.Keyboard.ShiftKeyDown And Not modMy.MyComputer.Keyboard.CtrlKeyDown) Then
                            ' Becomes the anchor for a later Shift press.
                            TempFirstSelected = RowIndexAt(e.Y, True)
                            If TempFirstSelected >= 0 And TempFirstSelected < GridRows.Count Then
                                If DeselectIfNotDragging Then
                                    DeselectAllAndDefocus(False)
                                    DeselectIfNotDragging = False
                                End If
                                GridRows.Item(TempFirstSelected).Selected = True
                                mvarFocusedIndex = TempFirstSelected
                                ' SelectedIndexChanged fires only when the focused row actually
                                ' changes.
                                If mvarPreviouslyFocused <> FocusedIndex Then
                                    mvarPreviouslyFocused = FocusedIndex
                                    RaiseEvent SelectedIndexChanged(Me, New EventArgs)
                                End If
                            Else
                                DeselectAllAndDefocus(False)
                            End If
                            DoingWhat = MouseTask.None
                            RedrawBody()
                        End If
                End Select
                If e.Button = MouseButtons.Left Then
                    ResetMouseCursor()
                End If
            Catch ex As Exception
                cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Each wheel event scrolls a full page, up for a positive delta and down otherwise, whatever
    ''' the delta's size.
    ''' </summary>
    Private Sub PicDisplay_MouseWheel(sender As Object, e As MouseEventArgs) Handles PicDisplay.MouseWheel
        Try
            If e.Delta > 0 Then
                ScrollV.DoLargeScroll(False)
            Else
                ScrollV.DoLargeScroll(True)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub
    ''' <summary>
    ''' Accepts any effect and switches to InDrag, so DragOver highlights target rows, even for
    ''' drags coming from other controls.
    ''' </summary>
    Private Sub PicDisplay_DragEnter(sender As Object, e As DragEventArgs) Handles PicDisplay.DragEnter
        If AllowDrop Then
            e.Effect = DragDropEffects.All
            DoingWhat = MouseTask.InDrag
            RaiseEvent DragEnter(sender, e)
        End If
    End Sub
    ''' <summary>
    ''' Forwards the drop only when Move or Copy is allowed, then ends the gesture.
    ''' </summary>
    Private Sub PicDisplay_DragDrop(sender As Object, e As DragEventArgs) Handles PicDisplay.DragDrop
        ScrollV.StopRepeatTimer()
        If AllowDrop AndAlso ((e.AllowedEffect And DragDropEffects.Move) Or (e.AllowedEffect And DragDropEffects.Copy)) <> 0 Then
            HandleDragDrop(e)
        End If
        DoingWhat = MouseTask.None
    End Sub
    Private Sub HandleDragDrop(e As DragEventArgs)
        RaiseEvent DragDrop(Me, e)
    End Sub
    ''' <summary>
    ''' While a drag is in progress, highlights the row under the pointer and starts auto-scrolling
    ''' near the edges, then passes the event on.
    ''' </summary>
    Private Sub PicDisplay_DragOver(sender As Object, e As DragEventArgs) Handles PicDisplay.DragOver
        Try
            ' Drag coordinates are in screen pixels, so the picture box's screen origin is
            ' subtracted.
            Dim ScreenOrigin As Point = CType(sender, Control).PointToScreen(Point.Empty)
            Dim LocalY As Integer = e.Y - ScreenOrigin.Y
            Dim RowIndex As Integer
            Dim R As clsRow
            Dim HLRect As Rectangle
            If DoingWhat = MouseTask.InDrag Then
                RowIndex = RowIndexAt(LocalY, True)
                If RowIndex <> -1 Then
                    R = GridRows.Item(RowIndex)
                    If R IsNot Nothing Then
                        HLRect = R.Bounds
                        ' Bounds are in body bitmap coordinates, so adding the header height moves
                        ' them into the view.
                        HLRect.Y += HeaderHeight()
                        cDragHL.DrawHighlight(PicDisplay, HLRect)
                    Else
                        cDragHL.ClearHighlight(PicDisplay)
                    End If
                Else
                    cDragHL.ClearHighlight(PicDisplay)
                End If
                ' A pointer over the header scrolls up and one within 12 pixels of the bottom
                ' scrolls down. The drop, release, click, leave and lost-focus handlers stop the
                ' repeat timer.
                If LocalY <= HeaderHeight() Then
                    ScrollV.StartRepeatTimer(ArrowDirection.Up, ScrollEventType.SmallDecrement, 1, True)
                ElseIf LocalY >= PicDisplay.Height - 12 Then
                    ScrollV.StartRepeatTimer(ArrowDirection.Down, ScrollEventType.SmallIncrement, 1, True)
                End If
            End If
            RaiseEvent DragOver(sender, e)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub Autosize_Mouseleave(sender As Object, e As EventArgs)
        ctxHeader.Visible = False
    End Sub
    ''' <summary>
    ''' Clearing ColWidths lets MeasureColumns rebuild every column from the content.
    ''' </summary>
    Private Sub Autosize_Click(sender As Object, e As EventArgs)
        Try
            AutoColumnWidths = True
            ColWidths.Clear()
            RecalcHeader()
            DrawGrid()
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub
    ''' <summary>
    ''' Uses the current cursor position rather than the event's, and only below the header; it
    ''' focuses the row without selecting it.
    ''' </summary>
    Private Sub PicDisplay_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles PicDisplay.MouseDoubleClick
        Dim Loc As Point = PicDisplay.PointToClient(MousePosition)
        Dim RowIndex, ValidIndex As Integer
        If Loc.Y > HeaderHeight() Then
            RowIndex = RowIndexAt(Loc.Y, True)
            ValidIndex = IsValidRow(RowIndex)
            If ValidIndex >= 0 Then
                mvarFocusedIndex = ValidIndex
            End If
        End If
        RaiseEvent MouseDoubleclick(Me, e)
    End Sub
    ''' <summary>
    ''' Clamps into range: with 10 rows, -3 gives 0 and 12 gives 9. With no rows, any value of 0 or
    ''' more gives -1 and negatives give 0.
    ''' </summary>
    Private Function RestrictToValid(Value As Integer) As Integer
        If Value < 0 Then
            Return 0
        ElseIf Value >= GridRows.Count Then
            Return GridRows.Count - 1
        Else
            Return Value
        End If
    End Function
    ''' <summary>
    ''' Returns the value when it is a valid row and -1 otherwise, including for an empty list.
    ''' </summary>
    Private Function IsValidRow(Value As Integer) As Integer
        If GridRows.Count = 0 Then
            Return -1
        ElseIf Value >= 0 And Value < GridRows.Count Then
            Return Value
        Else
            Return -1
        End If
    End Function
    ''' <summary>
    ''' Horizontal scrolling only recomposites the existing bitmaps; nothing is redrawn.
    ''' </summary>
    Private Sub CustomScrollbarH1_ValueChanged(sender As Object, e As EventArgs) Handles ScrollH.ValueChanged
        If Not Suppressed() Then
            PaintGrid()
        End If
    End Sub
    Private Sub PicDisplay_MouseClick(sender As Object, e As MouseEventArgs) Handles PicDisplay.MouseClick
        If e.Button = MouseButtons.Right AndAlso e.Y <= HeaderHeight() Then
            ' Shows the menu 10 pixels up and left of the cursor, which places the pointer over
            ' it; leaving the item hides it again.
            ctxHeader.Show(Windows.Forms.Cursor.Position - New Size(10, 10))
        End If
        If e.Button = MouseButtons.Left Then
            RaiseEvent MouseClick(sender, e)
        End If
    End Sub
    Private Sub CustomScrollbarH1_Load(sender As Object, e As EventArgs) Handles ScrollH.Load
    End Sub
    Private Sub PicDisplay_Click(sender As Object, e As EventArgs) Handles PicDisplay.Click
        ScrollV.StopRepeatTimer()
    End Sub
    ''' <summary>
    ''' A full DrawGrid, so any pending sort runs too.
    ''' </summary>
    Public Sub ClearSelected()
        DeselectAll(False)
        DrawGrid()
    End Sub
    ''' <summary>
    ''' Nothing when the saved position is out of range, which RestoreFocused treats as no backup.
    ''' </summary>
    Private ReadOnly Property FocusedRowBackup As clsRow
        Get
            If FocusedRowIndexBackup >= 0 And FocusedRowIndexBackup < GridRows.Count Then
                Return GridRows.ByIndex(FocusedRowIndexBackup)
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Saves the focused position only when a row is focused; otherwise the previous backup stays.
    ''' </summary>
    Public Sub StoreFocused()
        Try
            If FocusedRow Is Nothing Then
                Exit Sub
            End If
            FocusedRowIndexBackup = FocusedIndex
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub
    ''' <summary>
    ''' Focuses and selects the saved row. Without a valid backup, it focuses row 0 when nothing is
    ''' focused and rows exist, and otherwise clears the focus. It then scrolls the focus into view
    ''' and redraws unless told not to.
    ''' </summary>
    Public Sub RestoreFocused(Optional SuppressRedraw As Boolean = False)
        If FocusedRowBackup Is Nothing Then
            If FocusedItem Is Nothing And GridRows.Count > 0 Then
                FocusRow(GridRows.Item(0), True)
                FocusedRowIndexBackup = 0
            Else
                mvarFocusedIndex = -1
                FocusedRowIndexBackup = -1
            End If
        Else
            FocusRow(FocusedRowBackup, True)
        End If
        EnsureFocusedVisible()
        If Not SuppressRedraw Then
            RedrawBody()
        End If
    End Sub
    Private Sub SJList_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove
    End Sub
    Private Sub HighlightTargetRow(Y As Integer)
        HighlightTargetRow(New Point(0, Y))
    End Sub
    Private Sub HighlightTargetRow(Loc As Point)
        Dim R As clsRow
        Dim ClientLoc As Point = PointToClient(New Point(Loc.X, Loc.Y))
        R = GetItemAt(ClientLoc.Y)
        If R IsNot Nothing Then
            cDragHL.DrawHighlight(PicDisplay, R.Bounds)
            Exit Sub
        End If
        cDragHL.ClearHighlight(Me)
    End Sub
    ''' <summary>
    ''' Redraws so selected rows switch to the active highlight.
    ''' </summary>
    Private Sub SJList_GotFocus(sender As Object, e As EventArgs) Handles Me.GotFocus
        RedrawBody()
    End Sub
    ''' <summary>
    ''' Redraws with the inactive highlight colours before telling subscribers.
    ''' </summary>
    Private Sub SJList_Leave(sender As Object, e As EventArgs) Handles Me.Leave
        RedrawBody()
        RaiseEvent Leave(sender, e)
    End Sub
    Private Sub PicDisplay_Leave(sender As Object, e As EventArgs) Handles PicDisplay.Leave
        ScrollV.StopRepeatTimer()
        RaiseEvent Leave(sender, e)
    End Sub
    Private Sub PicDisplay_Resize(sender As Object, e As EventArgs) Handles PicDisplay.Resize
    End Sub
    Private Sub HandleKeyDown(sender As Object, e As KeyEventArgs)
        HandleKeyDown(e.KeyCode)
    End Sub
    ''' <summary>
    ''' Up and Down move the focus one row, and Home and End jump to the ends. Without Shift the
    ''' selection becomes just the focused row; with Shift the focused row is added. A full DrawGrid
    ''' follows, and SelectedIndexChanged fires when the focused row changes.
    ''' </summary>
    Private Sub HandleKeyDown(Keycode As Keys)
        Dim Handled, ShiftDown As Boolean
        Try
            If modMy.MyComputer.Keyboard.ShiftKeyDown Then
                ShiftDown = True
            End If
            Dim PrevFocused As clsRow = FocusedRow
            If Keycode = Keys.Down Then
                IncrementFocused(1)
                Handled = True
            ElseIf Keycode = Keys.Up Then
                DecrementFocused(1)
                Handled = True
            ElseIf Keycode = Keys.Home Then
                ' Home and End set the scroll position directly, which redraws, before focusing
                ' the row.
                ScrollV.Value = ScrollV.Minimum
                FocusedRow = GridRows.Item(0)
                Handled = True
            ElseIf Keycode = Keys.End Then
                ScrollV.Value = ScrollV.Maximum
                FocusedRow = GridRows.Item(GridRows.Count - 1)
                Handled = True
            End If
            If Handled Then
                If Not ShiftDown Then
                    DeselectAll(False)
                End If
                If FocusedRow IsNot Nothing Then
                    FocusedRow.Selected = True
                End If
                DrawGrid()
                Try
                    If PrevFocused Is Nothing Then
                        RaiseEvent SelectedIndexChanged(Me, New EventArgs)
                    ElseIf Not PrevFocused.Equals(FocusedRow) Then
                        RaiseEvent SelectedIndexChanged(Me, New EventArgs)
                    End If
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub
    ''' <summary>
    ''' Marking navigation keys as input keys makes them arrive here as KeyDown instead of moving
    ''' focus between controls.
    ''' </summary>
    Private Sub PicDisplay_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles PicDisplay.PreviewKeyDown
        Select Case e.KeyValue
            Case Keys.PageUp, Keys.PageDown, Keys.End, Keys.Home, Keys.Up, Keys.Down
                e.IsInputKey = True
        End Select
    End Sub
    Private Sub HandleKeyUp(sender As Object, e As KeyEventArgs)
    End Sub
    Private Sub ScrollH_GotFocus(sender As Object, e As EventArgs) Handles ScrollH.GotFocus
    End Sub
    Private Sub ScrollV_GotFocus(sender As Object, e As EventArgs) Handles ScrollV.GotFocus
    End Sub
    Private Sub PicDisplay_GotFocus(sender As Object, e As EventArgs) Handles PicDisplay.GotFocus
    End Sub
    Private Sub ScrollV_LostFocus(sender As Object, e As EventArgs) Handles ScrollV.Leave
    End Sub
    Private Sub ScrollH_LostFocus(sender As Object, e As EventArgs) Handles ScrollH.Leave
    End Sub
    Private Sub PanelMain_GotFocus(sender As Object, e As EventArgs) Handles PanelMain.GotFocus
    End Sub
    Private Sub PanelMain_LostFocus(sender As Object, e As EventArgs) Handles PanelMain.Leave
    End Sub
    Private Sub PicDisplay_DoubleClick(sender As Object, e As EventArgs) Handles PicDisplay.DoubleClick
        RaiseEvent Doubleclick(sender, e)
    End Sub
    Private Sub SJList_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
    End Sub
    Private Sub ScrollV_Load(sender As Object, e As EventArgs) Handles ScrollV.Load
    End Sub
    ''' <summary>
    ''' Same as for PicDisplay, for the control itself.
    ''' </summary>
    Private Sub SJList_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles Me.PreviewKeyDown
        Select Case e.KeyValue
            Case Keys.PageUp, Keys.PageDown, Keys.End, Keys.Home, Keys.Up, Keys.Down
                e.IsInputKey = True
        End Select
    End Sub
    Private Sub SJList_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        HandleKeyDown(sender, e)
    End Sub
    Private Sub SJList_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
    End Sub
    Private Sub PicDisplay_KeyDown(sender As Object, e As KeyEventArgs) Handles PicDisplay.KeyDown
        HandleKeyDown(sender, e)
    End Sub
    Private Sub PicDisplay_KeyUp(sender As Object, e As KeyEventArgs) Handles PicDisplay.KeyUp
    End Sub
    Private Sub SJList_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
    End Sub
    Private Sub ScrollH_KeyDown(sender As Object, e As KeyEventArgs) Handles ScrollH.KeyDown
        HandleKeyDown(sender, e)
    End Sub
    ''' <summary>
    ''' The vertical scrollbar reports keys through its own event, which is routed to the same
    ''' handler.
    ''' </summary>
    Private Sub ScrollV_KeyDownCustom(KeyValue As Keys) Handles ScrollV.KeyDownCustom
        HandleKeyDown(KeyValue)
    End Sub
    Private Sub SJList_QueryAccessibilityHelp(sender As Object, e As QueryAccessibilityHelpEventArgs) Handles Me.QueryAccessibilityHelp
    End Sub
    ''' <summary>
    ''' Redraws and refreshes the scrollbars when validation runs.
    ''' </summary>
    Private Sub SJList_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles Me.Validating
        Try
            RedrawBody()
            ScrollV.Refresh()
            ScrollH.Refresh()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub PicDisplay_EnabledChanged(sender As Object, e As EventArgs) Handles PicDisplay.EnabledChanged
    End Sub
    ''' <summary>
    ''' Scrollbar visibility is rechecked on every paint, which also applies a Scrollbars change
    ''' made at run time.
    ''' </summary>
    Private Sub SJList_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        SetScrollBarVisibility()
    End Sub
    Private Sub PicDisplay_QueryAccessibilityHelp(sender As Object, e As QueryAccessibilityHelpEventArgs) Handles PicDisplay.QueryAccessibilityHelp
    End Sub
    Private Sub PicDisplay_Paint(sender As Object, e As PaintEventArgs) Handles PicDisplay.Paint
    End Sub
    ''' <summary>
    ''' Redraws the selected rows in inactive colours when the picture box loses focus.
    ''' </summary>
    Private Sub PicDisplay_LostFocus(sender As Object, e As EventArgs) Handles PicDisplay.LostFocus
        ScrollV.StopRepeatTimer()
        RedrawSelectedRows()
    End Sub
    ''' <summary>
    ''' Draws each selected row into GridBitmap at its line relative to TopRowIndex without calling
    ''' PaintGrid, so the change appears at the next composite. Rows outside the view land outside
    ''' the bitmap.
    ''' </summary>
    Private Sub RedrawSelectedRows()
        Try
            Dim G As Graphics = Graphics.FromImage(GridBitmap)
            If SelectedRows.Count > 0 Then
                For I As Integer = SelectedRows.FirstIndex To SelectedRows.LastIndex
                    DrawRow(G, GridRows.IndexOfItem(SelectedRows.Item(I)) - TopRowIndex, SelectedRows.Item(I))
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub SJList_TabStopChanged(sender As Object, e As EventArgs) Handles Me.TabStopChanged
    End Sub
    ''' <summary>
    ''' Clicks on the control take keyboard focus.
    ''' </summary>
    Private Sub SJList_MouseClick(sender As Object, e As MouseEventArgs) Handles Me.MouseClick
        Focus()
    End Sub
    Private Sub Panel2_Paint(sender As Object, e As PaintEventArgs)
    End Sub
    Private Sub PanelMain_Paint(sender As Object, e As PaintEventArgs) Handles PanelMain.Paint
    End Sub
    Private Sub PanelMain_Invalidated(sender As Object, e As InvalidateEventArgs) Handles PanelMain.Invalidated
    End Sub
    Private Sub PanelMain_Resize(sender As Object, e As EventArgs) Handles PanelMain.Resize
    End Sub
    Private Sub SJList_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
    End Sub
    Private Sub SJList_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel
    End Sub
    Private Sub PicDisplay_ChangeUICues(sender As Object, e As UICuesEventArgs) Handles PicDisplay.ChangeUICues
    End Sub
    ''' <summary>
    ''' Stops any drag auto-scroll.
    ''' </summary>
    Private Sub SJList_MouseUp(sender As Object, e As MouseEventArgs) Handles Me.MouseUp
        ScrollV.StopRepeatTimer()
    End Sub

    ''' <summary>
    ''' Accessibility object for the whole list: it reports the List role and one child per row,
    ''' creating a fresh row object each time a child is requested.
    ''' </summary>
    Private Class SJListAccessibleObject
        Inherits ControlAccessibleObject
        Private ReadOnly mvarList As SJList
        Public Sub New(List As SJList)
            MyBase.New(List)
            mvarList = List
        End Sub
        Public Overrides ReadOnly Property Role As AccessibleRole
            Get
                Return AccessibleRole.List
            End Get
        End Property
        Public Overrides Function GetChildCount() As Integer
            Return mvarList.RowCount
        End Function
        Public Overrides Function GetChild(Index As Integer) As AccessibleObject
            If Index >= 0 AndAlso Index < mvarList.RowCount Then
                Return New SJListRowAccessibleObject(mvarList, Index)
            Else
                Return Nothing
            End If
        End Function
    End Class

    ''' <summary>
    ''' Accessible view of one row. It keeps the position it was created for and rechecks it on each
    ''' access, so it reports empty values once that position no longer exists.
    ''' </summary>
    Private Class SJListRowAccessibleObject
        Inherits AccessibleObject
        Private ReadOnly mvarList As SJList
        Private ReadOnly mvarRowIndex As Integer
        Public Sub New(List As SJList, RowIndex As Integer)
            mvarList = List
            mvarRowIndex = RowIndex
        End Sub
        Private ReadOnly Property Row As clsRow
            Get
                If mvarRowIndex >= 0 AndAlso mvarRowIndex < mvarList.RowCount Then
                    Return mvarList.Row(mvarRowIndex)
                Else
                    Return Nothing
                End If
            End Get
        End Property
        ''' <summary>
        ''' Row bounds are in body bitmap coordinates, so the horizontal offset and header height
        ''' are added before converting to screen.
        ''' </summary>
        Public Overrides ReadOnly Property Bounds As Rectangle
            Get
                Dim R As clsRow = Row
                If R Is Nothing Then
                    Return Rectangle.Empty
                Else
                    Dim ScreenLoc As Point = mvarList.PicDisplay.PointToScreen(New Point(R.Bounds.X + mvarList.CanvasXLoc, R.Bounds.Y + mvarList.HeaderHeight()))
                    Return New Rectangle(ScreenLoc, New Size(R.Bounds.Width, R.Bounds.Height))
                End If
            End Get
        End Property
        ''' <summary>
        ''' Every row is selectable; Selected and Focused are added from the row's flag and the
        ''' list's focus index.
        ''' </summary>
        Public Overrides ReadOnly Property State As AccessibleStates
            Get
                Dim States As AccessibleStates = AccessibleStates.Selectable
                Dim R As clsRow = Row
                If R Is Nothing Then
                    Return States
                Else
                    If R.Selected Then
                        States = States Or AccessibleStates.Selected
                    End If
                    If mvarList.FocusedIndex = mvarRowIndex Then
                        States = States Or AccessibleStates.Focused
                    End If
                    Return States
                End If
            End Get
        End Property
        ''' <summary>
        ''' Returns the first selected row in list order, or Nothing.
        ''' </summary>
        Public Overrides Function GetSelected() As AccessibleObject
            For I As Integer = 0 To mvarList.RowCount - 1
                If mvarList.Row(I).Selected Then
                    Return New SJListRowAccessibleObject(mvarList, I)
                End If
            Next
            Return Nothing
        End Function
        Public Overrides Function GetFocused() As AccessibleObject
            If mvarList.FocusedIndex >= 0 AndAlso mvarList.FocusedIndex < mvarList.RowCount Then
                Return New SJListRowAccessibleObject(mvarList, mvarList.FocusedIndex)
            Else
                Return Nothing
            End If
        End Function
        Public Overrides ReadOnly Property Role As AccessibleRole
            Get
                Return AccessibleRole.ListItem
            End Get
        End Property
        ''' <summary>
        ''' The name is the row's text, and setting it is ignored.
        ''' </summary>
        Public Overrides Property Name As String
            Get
                Dim R As clsRow = Row
                If R Is Nothing Then
                    Return ""
                Else
                    Return R.Text
                End If
            End Get
            Set(value As String)
            End Set
        End Property
    End Class
End Class
End Namespace
