' SJList. A lightweight listview control.

' Name :        SJList
' Type :        User control
' Purpose : To display a simple list control. Not optimized for speed or versatility.
'               Ie. get it working, nice and simple.

' Note: In this control, RowIndex refers to the top left visible row=0, but the FocusedIndex refers to its index in the GridRows collection.
'       This is to make it easier to program. For example, if you change the collection and need to reset row indices, then this isn't a
'       big deal for FocusedIndex (all you need to do is get the focused row's index from the collection and set FocusedIndex to that). But if
'       RowIndex is1 from the top, then add 1 row, now the top row is at index 2, and you have to add 2 to FocusedIndex to get it
'       to its original value. This gets complex when there are lots of rows added and deleted.
'       General guidelines:  (1) Where there is a Bitmap, use the RowIndex (visible rows) Ie. PaintGrid where row index = row index in bitmap.
'                            (2) Everything else use the collection index to identify rows.
'       this may get changed later, but it makes the programming easier in this instance because RowIndex is based on visible rows (Bitmaps)
'       and RowAndColumn index is based on the GridRows collection (which could have many more rows than rows that have been drawn.


Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports LibLorbeto.cColours
Imports LibLorbeto.Globals.modGlobals
Imports System.ComponentModel
Imports LibLorbeto
Imports System.Reflection

Namespace CustomControls
Public Class SJList
    Implements IEnumerable(Of clsRow)

    ''' <summary>
    ''' The resource manager is kept in modLocal rather than in a field of this control, so the
    ''' getter returns whatever modLocal currently holds, including a value set from elsewhere.
    ''' </summary>
    Public Property IconResource As Resources.ResourceManager
        Set(value As Resources.ResourceManager)
            modLocal.IconResource = value
        End Set
        Get
            Return modLocal.IconResource
        End Get
    End Property

    ''' <summary>
    ''' Starting value for mvarRowPadding; RowHeight adds the padding to the font height.
    ''' </summary>
    Private DefaultRowPadding As Integer = 0  ' 1 is not good for smallpad font.


    Private mvarRowPadding As Integer = DefaultRowPadding  ' 1 is not good for smallpad font.
    ''' <summary>
    ''' Values are clamped to the range -1 to 4 and then stored in an Integer, so fractions are
    ''' rounded: 10 becomes 4, -3 becomes -1 and 2.7 becomes 3. RowHeight, icon placement and the
    ''' vertical text offset all read this value.
    ''' </summary>
    Public Property RowPadding() As Single
        Set(value As Single)
            If value < -1.0F Then
                mvarRowPadding = -1
            ElseIf value > 4.0F Then
                mvarRowPadding = 4
            Else
                mvarRowPadding = value
            End If
        End Set
        Get
            Return mvarRowPadding
        End Get
    End Property

    ''' <summary>
    ''' Only the base font's name and size are copied, so a style such as bold is not carried over;
    ''' the Font setter copies the same way.
    ''' </summary>
    Private mvarFont As Font = New Font(MyBase.Font.Name, MyBase.Font.Size)
    ''' <summary>
    ''' The row collection. Row.Index values are positions in this collection, and FocusedIndex,
    ''' SelectRow and ToggleRow address rows by that position, while drawing uses the visible line
    ''' number.
    ''' </summary>
    Private GridRows As clsGridRows = New clsGridRows

    ''' <summary>
    ''' Which mouse gesture is in progress: chosen in MouseDown, carried on in MouseMove, and reset
    ''' in MouseUp or when MouseMove sees the left button released.
    ''' </summary>
    Private DoingWhat As MouseTask
    Private ctxHeader As ContextMenuStrip
    ''' <summary>
    ''' Total width of the columns plus padding, raised to at least the display's client width; set
    ''' by MeasureColumns and used as the width of both bitmaps.
    ''' </summary>
    Private GridWidthRequired As Integer

    Public Title As String
    ''' <summary>
    ''' Extra width added to a measured cell that has an icon; the Font setter resets it to the font
    ''' height minus 2.
    ''' </summary>
    Private Property ListIconWidth() As Integer = 14

    Dim mvarFocused As Boolean = False
    ''' <summary>
    ''' Nesting depth of SuppressUpdate calls. While it is nonzero, UpdateScrollbarMax does nothing
    ''' and horizontal scrollbar changes do not repaint.
    ''' </summary>
    Private SuppressCount As Integer = 0

    ''' <summary>
    ''' Selected-row colours used while the control has focus; the unfocused pair below is used
    ''' otherwise, through SelectedRowBG and SelectedRowFG.
    ''' </summary>
    Private mvarHLBG As Color = SystemColors.Highlight
    Private mvarHLFG As Color = SystemColors.HighlightText

    Private mvarHLUnfocusedBG As Color = SystemColors.InactiveCaption
    Private mvarHLUnfocusedFG As Color = SystemColors.InactiveCaptionText
    Private mvarFocusFrameColor As Color = SystemColors.GrayText

    Public Event FrameFit(Height As Integer, Width As Integer)
    ''' <summary>
    ''' With this on, a header press that neither sorts nor hits a splitter, or a body press when
    ''' rows are not selectable, raises StartFormMove.
    ''' </summary>
    Public AllowFormMoving As Boolean = False
    ''' <summary>
    ''' Where the button went down: the origin for the 3-pixel drag threshold and a corner of the
    ''' rubber-band rectangle.
    ''' </summary>
    Private DragFromPoint As Point = Point.Empty

    ''' <summary>
    ''' Set when a press lands on an already-selected row or on empty space, so that MouseUp clears
    ''' the other selections only if no drag started in between.
    ''' </summary>
    Private DeselectIfNotDragging As Boolean = False
    Public Event StartFormMove()

    ''' <summary>
    ''' Y position at which PaintGrid last drew the body bitmap on the display; RowIndexAt uses it
    ''' to turn mouse Y into a row.
    ''' </summary>
    Private BitmapY As Integer = 0
    ''' <summary>
    ''' Focused row as a position in GridRows, or -1 when nothing is focused. DrawRow compares it
    ''' with the visible line number plus TopRowIndex.
    ''' </summary>
    Private mvarFocusedIndex As Integer = -1
    Private DragDropIndex As Integer = -1
    Private DragDropPrevX As Integer = 0
    Private DragDropPrevY As Integer = 0

    ''' <summary>
    ''' Horizontal offset, zero or negative, at which PaintGrid drew the bitmaps; the column hit
    ''' tests start from it so mouse X lines up with scrolled columns.
    ''' </summary>
    Private mvarCanvasXLoc As Integer = 0
    ''' <summary>
    ''' Chooses whether the focus frame spans the whole row or only the first column.
    ''' </summary>
    Public FullRowSelect As Boolean = True

    ''' <summary>
    ''' Index of the column whose right-hand splitter is being dragged, or -1.
    ''' </summary>
    Private CurrentSplitter As Integer = -1
    ''' <summary>
    ''' When True, columns widen to fit their text. A splitter drag turns it off and the Autosize
    ''' menu item turns it back on.
    ''' </summary>
    Public AutoColumnWidths As Boolean = True
    ''' <summary>
    ''' MouseUp sets it to the released row; a later Shift+click selects from here to the clicked
    ''' row.
    ''' </summary>
    Private TempFirstSelected As Integer = -1    ' For temporarily storing the index of the started drag row.
    ''' <summary>
    ''' Needed for Shift+click ranges; Ctrl toggling and rubber-band selection do not check it.
    ''' </summary>
    Public AllowMultiSelect As Boolean = False
    Public AllowSelectableRows As Boolean = True        ' Why would you ever want this false? For a linking grid maybe.

    ''' <summary>
    ''' Collection index of the row drawn on the first line of the body bitmap; DrawBodyInternal
    ''' pulls it back so that the last screen is full.
    ''' </summary>
    Private TopRowIndex As Integer = 0      ' Each row has RowIndex, being its visible row, and Index being position in GridRows.Count.
    ''' <summary>
    ''' Whole rows that fit below the header, as computed by CalcVisibleRows.
    ''' </summary>
    Private VisibleRows As Integer = 0 ' if it hasn't been initialized, return 0 so the caller knows.
    ''' <summary>
    ''' Both bitmaps start at 50 by 50 and are replaced by ResizeHeader and ResizeBody once sizes
    ''' are known; HeaderHeight reads the header bitmap's actual height.
    ''' </summary>
    Private HeaderBitmap As Bitmap = New Bitmap(50, 50)
    Private GridBitmap As Bitmap = New Bitmap(50, 50)

    ''' <summary>
    ''' Pixels added to each column width, half before and half after the text; 12 gives 6 pixels on
    ''' each side.
    ''' </summary>
    Private WidthPadding As Integer = 12
    ''' <summary>
    ''' Turned on by either SetHeader overload; it decides whether a header is measured, drawn and
    ''' subtracted from the body height.
    ''' </summary>
    Private UseHeaderRow As Boolean = False
    Private mvarHeaderRow As clsRow = New clsRow
    ''' <summary>
    ''' When True, the background getters return magenta and text is drawn with single-bit
    ''' rendering; set by MakeTransparent and cleared by MakeOpaque.
    ''' </summary>
    Private Transparent As Boolean

    ''' <summary>
    ''' One entry per column, of which only Width is used for layout. MeasureColumns adds entries
    ''' and, in auto mode, only ever widens them.
    ''' </summary>
    Private ColWidths As List(Of SizeF) = New List(Of SizeF)

    Private HeaderFGBrush As SolidBrush = New SolidBrush(clr_DefaultHeaderFG)
    Private mvarHeaderBGBrush As SolidBrush = New SolidBrush(clr_DefaultHeaderBG)
    Private GridFGBrush As SolidBrush = New SolidBrush(clr_GridFG)
    Private mvarGridBGBrush As SolidBrush = New SolidBrush(clr_GridBG)

    ' Properties for public access, the brushes to internal access.
    Private mvarBodyFG As Color = SystemColors.WindowText
    Private mvarBodyBG As Color = SystemColors.Window
    Private mvarHeaderBG As Color = SystemColors.Control
    Private mvarHeaderFG As Color = SystemColors.ControlText
    ''' <summary>
    ''' A borderless list hides the vertical scrollbar and makes ResizeBody raise FrameFit.
    ''' </summary>
    Private BorderLess As Boolean = False
    ''' <summary>
    ''' CurrentSort and CurrentSortCol hold the sort that Sort reapplies whenever KeepSorted is on.
    ''' </summary>
    Private CurrentSort As SortOrder = SortOrder.None
    Private CurrentSortCol As Integer = 0
    Private KeepSorted As Boolean = False
    ''' <summary>
    ''' Lets a click on a header column sort the rows on that column.
    ''' </summary>
    Public AllowUserSorting As Boolean = False

    Public Event DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs)
    Public Event DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs)
    Public Event DragOver(sender As Object, e As System.Windows.Forms.DragEventArgs)
    Public Event DragLeave(sender As Object, e As System.Windows.Forms.DragEventArgs)
    Public Event ItemDrag(sender As Object, e As System.Windows.Forms.DragEventArgs)

    Public Event MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs)
    Public Event MouseDoubleclick(sender As Object, e As System.Windows.Forms.MouseEventArgs)
    Public Event Doubleclick(ByVal sender As Object, ByVal e As EventArgs)
    Public Event GotFocus(ByVal sender As Object, ByVal e As EventArgs)
    Public Event Leave(sender As Object, e As System.EventArgs)

    Event SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Collection index saved by StoreFocused and used by RestoreFocused and DrawGrid(True).
    ''' </summary>
    Private FocusedRowIndexBackup As Integer = -1
    Private TopRowIndexBackup As Integer
    ''' <summary>
    ''' Drag events arrive on PicDisplay, so the setting is passed to it as well as to the base
    ''' control.
    ''' </summary>
    Public Overrides Property AllowDrop As Boolean
        Set(value As Boolean)
            PicDisplay.AllowDrop = value
            MyBase.AllowDrop = value
        End Set
        Get
            Return MyBase.AllowDrop
        End Get
    End Property

    ''' <summary>
    ''' The gestures the mouse handlers track between button down and button up.
    ''' </summary>
    Private Enum MouseTask
        None
        StartedDrag
        InDrag
        DragSelect
        Splittermove
        HighlightRect
        Multiselect
    End Enum

    Public ReadOnly Property FocusedIndex() As Integer
        Get
            Return mvarFocusedIndex
        End Get
    End Property

    ''' <summary>
    ''' The setter takes the row's stored Index as is, without looking the row up in GridRows, and
    ''' does not redraw.
    ''' </summary>
    Public Property FocusedRow() As clsRow
        Get
            If mvarFocusedIndex >= 0 And mvarFocusedIndex < GridRows.Count Then
                Return GridRows(mvarFocusedIndex)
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

    Public Property FocusedItem() As clsRow
        Get
            Return FocusedRow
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
    ''' Another name for the header row.
    ''' </summary>
    Public ReadOnly Property Columns As clsRow
        Get
            Return Me.Header
        End Get
    End Property

    Private Property CanvasXLoc() As Integer
        Get
            Return mvarCanvasXLoc
        End Get
        Set(value As Integer)
            mvarCanvasXLoc = value
        End Set
    End Property

    ''' <summary>
    ''' Calls nest: each SuppressUpdate needs a matching ResumeUpdate, and the count is mirrored on
    ''' GridRows. RedrawBody resets both counts to zero, so a redraw ends any suppression.
    ''' </summary>
    Public Sub SuppressUpdate()
        SuppressCount += 1
        Me.GridRows.SuppressUpdate()
    End Sub

    Public Sub ResumeUpdate()
        SuppressCount -= 1
        Me.GridRows.ResumeUpdate()
    End Sub

    ''' <summary>
    ''' Used by RedrawBody to drop outstanding suppression whatever the nesting depth.
    ''' </summary>
    Private Sub ClearSuppressCount()
        SuppressCount = 0
        Me.GridRows.ClearSuppressCount()
    End Sub

    Private Function Suppressed() As Boolean
        If SuppressCount = 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Selected rows use the highlight pair while the control has focus and the unfocused pair
    ''' otherwise, which is why focus changes call RedrawBody.
    ''' </summary>
    Private ReadOnly Property SelectedRowBG() As System.Drawing.Color
        Get
            If Me.Focused = True Then
                Return mvarHLBG
            Else
                Return mvarHLUnfocusedBG
            End If
        End Get
    End Property

    Private ReadOnly Property SelectedRowFG() As System.Drawing.Color
        Get
            If Me.Focused Then
                Return mvarHLFG
            Else
                Return mvarHLUnfocusedFG
            End If
        End Get
    End Property

    Public Property HighlightBG As Color
        Get
            Return mvarHLBG
        End Get
        Set
            mvarHLBG = Value
        End Set
    End Property

    Public Property HighlightFG As Color
        Get
            Return mvarHLFG
        End Get
        Set
            mvarHLFG = Value
        End Set
    End Property

    Public Property UnfocusedRowBG As Color
        Get
            Return mvarHLUnfocusedBG
        End Get
        Set
            mvarHLUnfocusedBG = Value
        End Set
    End Property

    Public Property UnfocusedRowFG As Color
        Get
            Return mvarHLUnfocusedFG
        End Get
        Set
            mvarHLUnfocusedFG = Value
        End Set
    End Property

    Public Property FocusFrameColor As Color
        Get
            Return mvarFocusFrameColor
        End Get
        Set
            mvarFocusFrameColor = Value
        End Set
    End Property

#Region "Long list code"

    ''' <summary>
    ''' ScrollH runs from 1 to 100, and PaintGrid treats 1 as no horizontal offset. The header
    ''' context menu offers Autosize. The font is copied from Parent, so the control needs a parent
    ''' by the time it loads.
    ''' </summary>
    Private Sub ListControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ScrollH.Minimum = 1
        ScrollH.Maximum = 100
        ScrollH.LargeChange = 10
        ScrollH.SmallChange = 1

        tlpBottom.Height = 12
        ScrollV.Width = 12
        ScrollH.Height = 12

        ' These caps keep the scrollbars 12 pixels thick when the layout grows.
        tlpBottom.MaximumSize = New Size(0, 12)
        ScrollH.MaximumSize = New Size(0, 12)
        ScrollV.MaximumSize = New Size(12, 0)
        ctxHeader = New ContextMenuStrip
        Dim i As New ToolStripMenuItem("Autosize")
        ctxHeader.Items.Add(i)
        AddHandler i.Click, AddressOf Me.Autosize_Click
        AddHandler i.MouseLeave, AddressOf Autosize_Mouseleave
        Me.Font = Parent.Font
        Me.AccessibleRole = AccessibleRole.List
    End Sub

    ''' <summary>
    ''' The row at TopRowIndex, or Nothing when the list is empty.
    ''' </summary>
    Public Function TopItem() As clsRow
        If TopRowIndex >= 0 And TopRowIndex < GridRows.Count Then
            Return GridRows(TopRowIndex)
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Row height is the font height plus RowPadding; a 15-pixel font with padding 2 gives 17.
    ''' Rows, the header and the visible-row count are all based on it.
    ''' </summary>
    Private Function RowHeight() As Integer
        Return Font.Height + Me.RowPadding
    End Function

    ''' <summary>
    ''' Builds a new collection on every read by scanning all rows, so code that reads it several
    ''' times rescans the list each time.
    ''' </summary>
    Public ReadOnly Property SelectedRows() As clsGridRows
        Get
            Dim result As clsGridRows = New clsGridRows
            For Each r As clsRow In GridRows
                If r.Selected Then
                    result.Add(r, "", Nothing, Nothing)
                End If
            Next
            Return result
        End Get
    End Property

    Public ReadOnly Property SelectedItems() As clsGridRows
        Get
            Return SelectedRows
        End Get
    End Property

    ''' <summary>
    ''' With nothing selected, result is a zero-length array. SelectedRows is rebuilt on each read
    ''' inside this method, and any exception returns Nothing instead of an array.
    ''' </summary>
    Public Function SelectedKeys() As String()
        Try
            Dim result(SelectedRows.Count - 1) As String
            If SelectedRows.Count >= 1 Then
                For i As Integer = 0 To SelectedRows.Count - 1
                    result(i) = SelectedRows(i).Key
                Next
            End If
            Return result
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Function SelectedTags() As String()
        ' One slot per selected row; with nothing selected, a zero-length array.
        Dim result(SelectedRows.Count - 1) As String
        If SelectedRows.Count >= 1 Then
            For i As Integer = 0 To SelectedRows.Count - 1
                result(i) = SelectedRows(i).Tag
            Next
        End If
        Return result
    End Function
    Private Property HeaderFG As Color
        Set(value As Color)
            mvarHeaderFG = value
        End Set
        Get
            Return mvarHeaderFG
        End Get
    End Property
    Private Property BodyFG As Color
        Set(value As Color)
            mvarBodyFG = value
        End Set
        Get
            Return mvarBodyFG
        End Get
    End Property
    ''' <summary>
    ''' While transparent, each read returns a new magenta brush, matching the magenta BackColor
    ''' that MakeTransparent sets; otherwise it returns the stored brush.
    ''' </summary>
    Private Property HeaderBGBrush As SolidBrush
        Set(value As SolidBrush)
            mvarHeaderBGBrush = value
        End Set
        Get
            If Me.Transparent Then
                Return New SolidBrush(Color.Magenta)
            Else
                Return mvarHeaderBGBrush
            End If
        End Get
    End Property

    ''' <summary>
    ''' Shadows the base Font. The setter keeps only name and size and resets ListIconWidth to the
    ''' new height minus 2, so height 16 gives 14. Nothing is redrawn.
    ''' </summary>
    Shadows Property Font() As Font
        Get
            Return mvarFont
        End Get
        Set(value As Font)
            mvarFont = New Font(value.Name, value.Size)
            Me.ListIconWidth = value.Height - 2
        End Set
    End Property

    Private Property GridBGBrush() As SolidBrush
        Set(value As SolidBrush)
            mvarGridBGBrush = value
        End Set
        Get
            If Me.Transparent Then
                Return New SolidBrush(Color.Magenta)
            Else
                Return mvarGridBGBrush
            End If
        End Get
    End Property

    Private Property HeaderBG As Color
        Set(value As Color)
            mvarHeaderBG = value
        End Set
        Get
            If Me.Transparent Then
                Return Color.Magenta
            Else
                Return mvarHeaderBG
            End If
        End Get
    End Property

    Private Property BodyBG As Color
        Set(value As Color)
            mvarBodyBG = value
        End Set
        Get
            If Me.Transparent Then
                Return Color.Magenta
            Else
                Return mvarBodyBG
            End If
        End Get
    End Property

    ''' <summary>
    ''' Sets the body colour and derives the header background and scrollbar tint from it through
    ''' DimOrBrighten, by 40 and by 20. Nothing is redrawn until the next draw call.
    ''' </summary>
    Public Overrides Property BackColor() As Color
        Get
            Return mvarBodyBG
        End Get
        Set(value As Color)
            mvarBodyBG = value
            CreateBGBrushes()
            UpdateScrollbarBG()
        End Set
    End Property

    ''' <summary>
    ''' The header text colour is derived from the body text colour through DimOrBrighten with 40.
    ''' </summary>
    Public Overrides Property ForeColor() As Color
        Get
            Return mvarBodyFG
        End Get

        Set(value As Color)
            mvarBodyFG = value
            CreateFGBrushes()
        End Set
    End Property

    Public ReadOnly Property Header() As clsRow
        Get
            Return mvarHeaderRow
        End Get
    End Property

    ''' <summary>
    ''' The column count comes from the header cells, so it is 0 until a header is set.
    ''' </summary>
    Public ReadOnly Property ColCount() As Integer
        Get
            Return Me.Header.Cells.Count
        End Get
    End Property

    ''' <summary>
    ''' Default property, so list(2) reads column 2's width. Reading past the last column gives 0,
    ''' and writes outside the range are ignored. The next MeasureColumns may replace the value: in
    ''' auto mode it widens columns to fit text, and in fixed mode it copies a header cell's
    ''' FixedWidth.
    ''' </summary>
    Default Public Property ColWidth(Index As Integer) As Integer
        Get
            If Index < ColWidths.Count Then
                Return ColWidths(Index).Width
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            If Index >= 0 And Index < ColWidths.Count Then
                Dim s As SizeF = ColWidths(Index)
                s.Width = value
                ColWidths(Index) = s
            End If
        End Set
    End Property

    Public Function Count() As Integer
        Return GridRows.Count
    End Function

    ''' <summary>
    ''' Takes effect at the next MeasureColumns and redraw.
    ''' </summary>
    Public Sub ChangeWidthPadding(NewPadding As Integer)
        WidthPadding = NewPadding
    End Sub

    ''' <summary>
    ''' BackColor is set before Transparent so the brushes are built from magenta. While Transparent
    ''' is on, the background getters return magenta.
    ''' </summary>
    Public Sub MakeTransparent()
        BackColor = Color.Magenta
        Transparent = True
    End Sub

    Public Sub MakeOpaque(BGColor As Color)
        BackColor = BGColor
        Transparent = False
    End Sub

    ''' <summary>
    ''' Any failure of the key lookup yields Nothing.
    ''' </summary>
    Public ReadOnly Property Items(Key As String) As clsRow
        Get
            Try
                Return GridRows(Key)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Also repairs a stale Row.Index to the requested position. On failure it returns a new empty
    ''' clsRow rather than Nothing, so a Nothing check cannot detect an out-of-range index.
    ''' </summary>
    Public ReadOnly Property Items(Index As Integer) As clsRow
        Get
            Try
                Dim result As clsRow = GridRows(Index)
                If result.Index <> Index Then
                    result.Index = Index
                End If
                Return result
            Catch ex As Exception
                Return New clsRow
            End Try
        End Get
    End Property

    Public Sub BeginUpdate()
    End Sub

    Public Sub EndUpdate()
    End Sub

    ''' <summary>
    ''' Returns the live collection. Rows added through it skip Add's key check, its BG substitution
    ''' and its scrollbar update.
    ''' </summary>
    Public ReadOnly Property Items() As clsGridRows
        Get
            Return GridRows
        End Get
    End Property

    ''' <summary>
    ''' Hides the vertical scrollbar and makes ResizeBody report the needed size through FrameFit.
    ''' </summary>
    Public Sub HideBorder()
        BorderLess = True
        ScrollV.Visible = False
    End Sub

    Public Sub ShowBorder()
        BorderLess = False
        ScrollV.Visible = True
    End Sub

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Replaces all header cells and resets every column width to 50, so earlier widths are lost
    ''' until MeasureColumns adjusts them.
    ''' </summary>
    Public Sub SetHeader(HeaderRow As String())
        UseHeaderRow = True
        Try
            mvarHeaderRow.Cells.Clear()
            ColWidths.Clear()
            For Each H As String In HeaderRow
                Dim c As New clsCell
                c.Text = H
                mvarHeaderRow.Cells.Add(c, "", Nothing, Nothing)
                ' Each header column starts with a default width.
                ColWidths.Add(New SizeF(50, 10))
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the header row object but leaves ColWidths as they were; MeasureColumns only adds
    ''' entries for columns past the current count.
    ''' </summary>
    Public Sub SetHeader(HeaderRow As clsRow)
        UseHeaderRow = True
        mvarHeaderRow = HeaderRow
    End Sub

    ''' <summary>
    ''' Both RecalcHeader and RecalcColumnWidths run MeasureColumns; neither redraws.
    ''' </summary>
    Public Sub RecalcHeader()
        MeasureColumns()
    End Sub

    Public Sub RecalcColumnWidths()
        MeasureColumns()
    End Sub

    ''' <summary>
    ''' Works in three passes over the same ColWidths list: header cells, then every row's cells,
    ''' then the total. In auto mode widths only grow, which is why Autosize_Click clears ColWidths
    ''' first. In fixed mode a header cell's FixedWidth sets the column, or, without a header, each
    ''' cell's FixedWidth.
    ''' </summary>
    Private Sub MeasureColumns()

        ' This graphics object is used only for MeasureString; nothing is drawn on the bitmap.
        Dim G As Graphics = Graphics.FromImage(GridBitmap)
        Dim S As SizeF
        Dim i As Integer = 0
        Try
            'Get header row column widths
            If UseHeaderRow Then
                For Each c As clsCell In Me.Header.Cells
                    S = G.MeasureString(c.Text, Font)
                    ' A column seen for the first time takes its measured width, except in fixed
                    ' mode or for an empty header, where the cell's FixedWidth is used instead.
                    If i >= ColWidths.Count Then
                        If Not AutoColumnWidths Then
                            S.Width = c.FixedWidth
                        ElseIf c.Text.Length = 0 Then
                            S.Width = c.FixedWidth
                        End If
                        ColWidths.Add(S)
                    ElseIf AutoColumnWidths Then
                        c.FixedWidth = S.Width
                        If S.Width > ColWidths(i).Width Then
                            ColWidths(i) = S
                        End If
                    ElseIf c.FixedWidth > 0 Then
                        S.Width = c.FixedWidth
                        ColWidths(i) = S
                    Else
                        ' Fixed mode with no FixedWidth yet records the measured width for later
                        ' passes.
                        c.FixedWidth = S.Width
                    End If
                    i += 1
                Next
            End If
        Catch ex As Exception
            Throw ex
        End Try

        'Get non header row column widths
        Try
            For Each R As clsRow In GridRows
                ' The column counter restarts for each row. It also advances past Nothing cells,
                ' so later cells stay in their own columns.
                i = 0
                For Each c As clsCell In R.Cells
                    If c IsNot Nothing Then
                        S = G.MeasureString(c.Text, Font)
                        ' Icon cells need ListIconWidth extra pixels.
                        If c.HasIcon Then
                            S.Width += ListIconWidth
                        End If
                        If i >= ColWidths.Count Then
                            If Not AutoColumnWidths Then
                                S.Width = c.FixedWidth
                            End If
                            ColWidths.Add(S)
                        ElseIf AutoColumnWidths Then
                            If S.Width > ColWidths(i).Width Then
                                ColWidths(i) = S
                            End If
                        ElseIf Not UseHeaderRow Then
                            S.Width = c.FixedWidth
                            ColWidths(i) = S
                        End If
                    End If
                    i += 1
                Next
            Next
        Catch ex As Exception
            Throw ex
        End Try
        Dim W As Single
        Try
            For i = 0 To ColWidths.Count - 1
                ' Widths 40 and 60 with padding 12 give 124; in a display 200 pixels wide the
                ' result is raised to 200.
                W += ColWidths(i).Width + WidthPadding
            Next

            If W < PicDisplay.ClientSize.Width Then
                W = PicDisplay.ClientSize.Width
            End If
            GridWidthRequired = W
            G.Dispose()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Like adding a new row, but after an existing row.
    ''' </summary>
    ''' <param name="Row"></param>
    ''' <param name="AfterRow"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AddRowAfter(Row As clsRow, AfterRow As clsRow) As Boolean
        ' Inserts through GridRows.Add with AfterRow. Row.Index is not set here; RedrawBody
        ' renumbers all rows. The result of GridRows.Add is not checked, so True comes back
        ' whenever no exception occurs.
        Try
            If Row.Key.Length > 0 Then
                GridRows.Add(Row, Row.Key, Nothing, AfterRow)
            Else
                GridRows.Add(Row, "", Nothing, AfterRow)
            End If
            UpdateScrollbarMax()
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' The text overloads build a one-cell row and end in Add(Row, Alignment) by way of AddRow.
    ''' </summary>
    Public Function Add(Text As String) As clsRow
        Try
            Return Add("", Text)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function Add(Key As String, Text As String) As clsRow
        Dim C As clsCell = New clsCell(Text)
        Try
            Return Add(C, Key)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Text fills the first cell, and each extra string becomes a further column.
    ''' </summary>
    Public Function Add(Key As String, Text As String, ParamArray AdditionalCols As String()) As clsRow
        Dim R As clsRow = New clsRow(Text, Key)
        Try
            For Each Col As String In AdditionalCols
                R.Cells.Add(New clsCell(Col), "", Nothing, Nothing)
            Next
            If AddRow(R) Then
                Return R
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function Add(Cell As clsCell) As clsRow
        Try
            Return Add(Cell, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function Add(Cell As clsCell, Key As String) As clsRow
        Dim R As clsRow = New clsRow(Cell, Key)
        Try
            If AddRow(R) Then
                Return R
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function AddRow(Row As clsRow) As Boolean
        Try
            Return Add(Row, CellAlignment.None)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' A row whose BG equals clr_GridBG takes the list's BodyBG, which is magenta when transparent.
    ''' A keyed row throws if GridRows.Add refuses its key. Index is set to the last position
    ''' because rows are appended at the end.
    ''' </summary>
    Public Function Add(Row As clsRow, Alignment As CellAlignment) As Boolean
        Try
            Row.DefaultAlignment = Alignment
            If Row.BG = clr_GridBG Then
                Row.BG = BodyBG
            End If
            If Row.Key.Length > 0 Then
                If Not GridRows.Add(Row, Row.Key, Nothing, Nothing) Then
                    Throw New Exception("Key already present")
                End If
            ElseIf Not GridRows.Add(Row, "", Nothing, Nothing) Then
                Throw New Exception("Failed to add row to list: " & Row.Cells(0).Text)
            End If
            Row.Index = GridRows.Count - 1
            UpdateScrollbarMax()
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Later rows keep their old Index values, and mvarFocusedIndex is left as it is until
    ''' RedrawBody renumbers. Any exception returns False.
    ''' </summary>
    Public Function DeleteRow(R As clsRow) As Boolean
        Try
            If GridRows.Remove(R) Then
                UpdateScrollbarMax()
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function DeleteRow(Key As String) As Boolean
        If GridRows.ContainsKey(Key) Then
            Dim R As clsRow = GridRows.ByKey(Key)
            Return DeleteRow(R)
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' RowNum is a collection position.
    ''' </summary>
    Public Function DeleteRow(RowNum As Integer) As Boolean
        If RowNum >= 0 And RowNum < GridRows.Count Then
            Dim R As clsRow = GridRows(RowNum)
            Return DeleteRow(R)
        Else
            Return False
        End If
    End Function

    Public Sub RemoveByKey(Key As String)
        DeleteRowByKey(Key)
    End Sub

    ''' <summary>
    ''' RemoveByKey and DeleteRowByKey do nothing for an unknown key.
    ''' </summary>
    Public Sub DeleteRowByKey(Key As String)
        If GridRows.Contains(Key) Then
            GridRows.Remove(Key)
            UpdateScrollbarMax()
        End If
    End Sub

    ''' <summary>
    ''' Maximum is the row count minus (visible rows minus LargeChange) plus 1, floored at 0; 100
    ''' rows, 20 visible and LargeChange 10 give 91. It is skipped while suppressed, and exceptions
    ''' from the scrollbar are discarded.
    ''' </summary>
    Private Sub UpdateScrollbarMax()
        If Not Suppressed() Then
            Try
                Dim i As Integer = (GridRows.Count - (VisibleRows - ScrollV.LargeChange)) + 1
                If i <= 0 Then
                    i = 0
                End If
                ScrollV.Maximum = i
                ScrollV.Invalidate()
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Clears rows, header cells and widths and resets focus and its backup; then either redraws or
    ''' only updates the scrollbar.
    ''' </summary>
    Public Sub ClearAll(Optional WithRedraw As Boolean = False)
        Me.GridRows.Clear()
        Me.Header.Cells.Clear()
        Me.ColWidths.Clear()
        mvarFocusedIndex = -1
        FocusedRowIndexBackup = -1
        CanvasXLoc = 0
        If WithRedraw Then
            DrawGrid()
        Else
            UpdateScrollbarMax()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the header and column widths, and leaves the focus backup in place.
    ''' </summary>
    Public Sub ClearRows(Optional WithRedraw As Boolean = False)
        Me.GridRows.Clear()
        mvarFocusedIndex = -1
        CanvasXLoc = 0
        If WithRedraw Then
            DrawGrid()
        Else
            UpdateScrollbarMax()
        End If
    End Sub

    ''' <summary>
    ''' Height is RowHeight plus 2, or 0 without a header; a zero height makes the Bitmap
    ''' constructor throw, so the 50 by 50 fallback is used. Width is at least the client width so
    ''' the header spans the display.
    ''' </summary>
    Private Sub ResizeHeader()
        Try
            Dim h As Integer = GetRequiredHeaderHeight()
            Dim w As Integer = Me.GridWidthRequired
            If w < PicDisplay.ClientSize.Width Then
                w = PicDisplay.ClientSize.Width
            End If
            If HeaderBitmap IsNot Nothing Then HeaderBitmap.Dispose()
            HeaderBitmap = New Bitmap(w, h)
        Catch ex As Exception
            HeaderBitmap = New Bitmap(50, 50)
        End Try
    End Sub

    ''' <summary>
    ''' Height is the client height less the header. The horizontal scrollbar row shows only when
    ''' the bitmap is wider than the display. When borderless, FrameFit reports the header plus the
    ''' body, or plus one row if the body is shorter than a row.
    ''' </summary>
    Private Sub ResizeBody()
        Try
            Dim h As Integer = GetRequiredBodyHeight()
            Dim w As Integer = Me.GridWidthRequired
            VisibleRows = CalcVisibleRows()
            If GridBitmap IsNot Nothing Then GridBitmap.Dispose()
            Try
                ' A zero or negative size cannot make a Bitmap, so a 1 by 1 bitmap is used.
                If h < 1 Or w < 1 Then
                    GridBitmap = New Bitmap(1, 1)
                Else
                    GridBitmap = New Bitmap(w, h)
                End If
            Catch ex As Exception
                GridBitmap = New Bitmap(50, 50)
            End Try
            If GridBitmap.Width > PicDisplay.ClientSize.Width Then
                tlpBottom.Visible = True
                ScrollH.Visible = True
            Else
                tlpBottom.Visible = False
                ScrollH.Visible = False
            End If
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
    ''' Integer division drops a partly visible last row: a client height of 200, a header of 19 and
    ''' a row height of 17 give 181 \ 17 = 10. A zero row height throws and yields 1.
    ''' </summary>
    Private Function CalcVisibleRows() As Integer   ' The number of rows that can fit in the body (along ith the header, which is always there).
        Dim h As Integer = Me.PicDisplay.ClientSize.Height
        If UseHeaderRow Then
            h -= HeaderHeight()
        End If
        Try
            Return h \ RowHeight()
        Catch ex As Exception
            Return 1
        End Try
    End Function

    ''' <summary>
    ''' 1) Resize the body bitmap if needed.
    ''' 2) Recalculate visible rows
    ''' 3) Update VisibleRows
    ''' 4) If no rows, do no more
    ''' 5) Calculate TopRowIndex
    ''' 6) Update scrollbars max
    ''' 7) Measure each row
    ''' 8) Draw each row
    ''' 9) Update the scrollbars etc
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DrawBodyInternal()
        Dim g As Graphics
        If GridRows.Count = 0 Then
            mvarFocusedIndex = -1
            SelectedItems.Clear()
        End If
        If BodyResizeRequired() Then
            ResizeBody()
        End If
        VisibleRows = CalcVisibleRows()
        ' The vertical scrollbar hides only when more rows fit than exist; with exactly as many,
        ' it stays visible.
        If VisibleRows > GridRows.Count Then
            ScrollV.Visible = False
        Else
            ScrollV.Visible = True
        End If

        ' TopRowIndex follows the scrollbar before drawing, and the block below then pulls it back
        ' so the last screen is full.
        CalcTopRowIndex(ScrollV.Value)

        UpdateScrollbarMax()
        Try
            g = Graphics.FromImage(GridBitmap)
            g.Clear(BodyBG)
            If Count() = 0 Then
                g.Dispose()
                Exit Sub
            End If
            Me.PicDisplay.SuspendLayout()
            Dim V As Integer = VisibleRows
            ' With 30 rows, 10 visible and TopRowIndex 25, 25 + 10 >= 30, so TopRowIndex becomes
            ' 20 and rows 20 to 29 are drawn. If all rows fit, drawing starts at row 0.
            If V >= GridRows.Count Then
                V = GridRows.Count
                TopRowIndex = 0
            Else
                If TopRowIndex + V >= GridRows.Count Then
                    TopRowIndex = GridRows.Count - V
                End If
            End If
            ' Bitmap line i shows collection row i + TopRowIndex. An exception in one row is
            ' discarded so the remaining rows still draw.
            For i As Integer = 0 To V - 1
                Try
                    DrawRow(g, i, GridRows(i + TopRowIndex))
                Catch ex As Exception
                End Try
            Next
            g.Dispose()
            Me.PicDisplay.ResumeLayout()
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
            Me.PicDisplay.ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Follows the parent's font whenever its name or size differs; a change of style alone is not
    ''' detected.
    ''' </summary>
    Private Sub GetFontIfNeeded()
        Try
            If Not Parent Is Nothing Then
                If Parent.Font.Size <> Font.Size Then
                    Font = Parent.Font
                ElseIf Parent.Font.Name <> Font.Name Then
                    Font = Parent.Font
                End If
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Function GetRequiredBodyHeight() As Integer
        Dim h As Integer = Me.PicDisplay.ClientSize.Height
        If UseHeaderRow Then
            h -= HeaderHeight()
        End If
        Return h
    End Function

#End Region


    ''' <summary>
    ''' RowIndex is a collection position. Toggles the row's selection, moves focus without
    ''' selecting again, raises SelectedIndexChanged and redraws.
    ''' </summary>
    Private Sub ToggleRowAndFocus(RowIndex As Integer, WithDeselect As Boolean)
        If RowIndex >= 0 And RowIndex < GridRows.Count Then
            Try
                If WithDeselect Then
                    DeselectAll()
                End If
                ToggleRow(RowIndex)
                FocusRow(GridRows.ByIndex(RowIndex), False)
                RaiseEvent SelectedIndexChanged(Me, New System.EventArgs)
                RedrawBody()
            Catch ex As Exception
                cLog.AddAction(ex, MethodBase.GetCurrentMethod)
            End Try
        End If
    End Sub


    Public Function GetItemAt(Y As Integer) As clsRow
        Return GetItemAt(0, Y)
    End Function


    ''' <summary>
    ''' X is not used: the row is found from Y alone, and Nothing is returned where there is no row.
    ''' </summary>
    Public Function GetItemAt(X As Integer, Y As Integer) As clsRow
        ' -1 if out of bounds.
        Dim i As Integer = RowIndexAt(Y)
        i = IsValidRow(i)
        If i >= 0 Then
            Return GridRows(i)
        Else
            Return Nothing
        End If
    End Function

    Public Function RowIndexAt(Y As Integer, Optional ValidOnly As Boolean = False) As Integer
        ' Mouse Y becomes a row. The header and half a row are subtracted, so the rounding of the
        ' Integer conversion behaves close to taking the floor. With header 19, row height 17,
        ' BitmapY 20, TopRowIndex 0 and Y=50: (50-19-8.5-2)/17 is about 1.2, giving 1; b is
        ' (20-19)/17, which rounds to 0; the result is row 1.
        Dim g As Integer = ((Y - HeaderHeight() - RowHeight() / 2 - 2) / RowHeight)
        ' b is how many rows the body bitmap sits below the header; this is normally 0, since
        ' PaintGrid places the bitmap one pixel down.
        Dim b As Integer = (BitmapY - HeaderHeight()) / RowHeight
        Dim i As Integer = g - b + TopRowIndex
        ' Without ValidOnly the result can be negative or past the last row, and callers check it
        ' with IsValidRow.
        If ValidOnly Then
            i = RestrictToValid(i)
        End If
        Return i
    End Function

    Public Function RowIndexAt_ValidOnly(Y As Integer) As Integer
        Return RowIndexAt(Y, True)
    End Function
    Private Function SelectRowAt(Location As Point) As Integer
        Dim i As Integer = RowIndexAt(Location.Y)
        i = IsValidRow(i)
        If i >= 0 Then
            GridRows(i).Selected = True
        End If
        Return i
    End Function

    ''' <summary>
    ''' ToggleRow ignores the -1 that IsValidRow gives for a miss.
    ''' </summary>
    Private Function ToggleRowAt(Location As Point) As Integer
        Dim i As Integer = RowIndexAt(Location.Y)
        i = IsValidRow(i)
        ToggleRow(i)
        Return i
    End Function

    Private Sub ToggleRow(RowIndex As Integer)
        If RowIndex >= 0 Then
            If GridRows(RowIndex).Selected Then
                GridRows(RowIndex).Selected = False
            Else
                GridRows(RowIndex).Selected = True
            End If
        End If
    End Sub


#Region "Draw Grid"

    ''' <summary>
    ''' Composes the display. The body bitmap goes one pixel below the header, then the header
    ''' bitmap is drawn at the top with the same X offset so the columns line up, and the result is
    ''' PicDisplay's background image.
    ''' </summary>
    Private Sub PaintGrid()
        Try
            CreateBackgroundIfNeeded()
            Dim G As Graphics = Graphics.FromImage(PicDisplay.BackgroundImage)
            G.Clear(BodyBG)
            Dim HeaderH As Integer = 0
            If UseHeaderRow Then
                HeaderH = HeaderHeight() + 1
            End If
            Dim LineY As Integer = HeaderH
            Dim ScrollVal As Integer = 0
            If GridBitmap.Width > PicDisplay.ClientSize.Width Then
                ' Percentage is rounded to a whole number. With a bitmap 600 wide and a display
                ' 400 wide, MaxScroll is 200; ScrollH.Value 50 with RealMax 100 gives 50% and an
                ' offset of -100.
                Dim MaxScroll As Integer = GridBitmap.Width - PicDisplay.ClientSize.Width
                If ScrollH.Value = 1 Then
                    ScrollVal = 0
                Else
                    Dim Percentage As Integer = ScrollH.Value / ScrollH.RealMax * 100
                    Dim HowMuch As Single = (MaxScroll / 100) * Percentage
                    ScrollVal = -HowMuch
                End If
            Else
                ' When everything fits, ScrollH goes back to 1 inside a SuppressUpdate pair, so
                ' its ValueChanged handler does not call PaintGrid again.
                ScrollVal = 0
                Me.SuppressUpdate()
                ScrollH.Value = 1
                Me.ResumeUpdate()
            End If
            Me.CanvasXLoc = ScrollVal
            G.DrawImage(GridBitmap, Me.CanvasXLoc, LineY)
            ' RowIndexAt relies on this value to map mouse Y to rows.
            BitmapY = LineY
            If UseHeaderRow Then
                G.DrawImage(HeaderBitmap, ScrollVal, 0)
            End If
            G.Dispose()
            PicDisplay.Refresh()
            ScrollV.Refresh()
            ScrollH.Refresh()
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' ListIndex is the row's line in the body bitmap, not its collection index, and TopOffset is
    ''' ListIndex times RowHeight. Each cell is placed WidthPadding/2 after the end of the previous
    ''' column and aligned within its ColWidths width; a focus frame is added for the focused row.
    ''' </summary>
    Private Sub DrawRow(G As Graphics, ListIndex As Integer, Row As clsRow)
        Try
            Dim Txt As String = ""
            Dim Icons As clsCollection(Of Bitmap) = New clsCollection(Of Bitmap)
            Dim IconsBM As Bitmap = New Bitmap(RowHeight() - 2, RowHeight() - 1)
            Dim IconName As String = ""
            Dim StringFont, RowFont As Font
            Dim LeftOffset, IconOffset, C As Single
            Dim Col As Integer
            StringFont = Font
            RowFont = Font
            If Transparent Then
                G.TextRenderingHint = TextRenderingHint.SingleBitPerPixelGridFit
            Else
                G.TextRenderingHint = TextRenderingHint.ClearTypeGridFit
            End If
            G.SmoothingMode = SmoothingMode.AntiAlias

            LeftOffset = 0
            Dim TopOffset As Single = RowHeight() * ListIndex
            Col = 0

            ' Row colours resolve in order: an empty row colour falls back to BackColor or
            ' ForeColor, and selection replaces both with the focused or unfocused highlight.
            Dim RowBG As Color = Row.BG
            Dim RowFG As Color = Row.FG
            If RowBG = Color.Empty Then
                RowBG = BackColor
            End If
            If RowFG = Color.Empty Then
                RowFG = ForeColor
            End If
            If Row.Selected Then
                RowBG = SelectedRowBG
                RowFG = SelectedRowFG
            Else
                If RowBG = Color.Empty Then
                    RowBG = BodyBG
                End If
                If RowFG = Color.Empty Then
                    RowFG = BodyFG
                End If
            End If

            Dim LineBG As SolidBrush = New SolidBrush(RowBG)
            Dim StringFG As SolidBrush = New SolidBrush(RowFG)

            ' Three strips at alpha 100, 170 and 230 of the row colour; they are drawn over text
            ' that overflows a fixed-width column to fade it out.
            Dim SplitterBrush As SolidBrush = New SolidBrush(RowBG)
            Dim SplitterLeft As SolidBrush = New SolidBrush(Color.FromArgb(100, RowBG))
            Dim SplitterMiddle As SolidBrush = New SolidBrush(Color.FromArgb(170, RowBG))
            Dim SplitterRight As SolidBrush = New SolidBrush(Color.FromArgb(230, RowBG))
            Dim PenLeft As SolidBrush = SplitterLeft
            Dim PenMiddle As SolidBrush = SplitterMiddle
            Dim PenRight As SolidBrush = SplitterRight
            Dim TextBrush As SolidBrush = StringFG

            ' A dotted frame marks the focused row while the control has focus.
            Dim FocusPen As Pen = New Pen(FocusFrameColor, 1)
            FocusPen.DashStyle = DashStyle.Dot


            Dim PanelBounds As Rectangle = New Rectangle(0, TopOffset, GridBitmap.Width - 1, RowHeight() - 1)
            G.FillRectangle(LineBG, PanelBounds)
            ' Row.Bounds is set in body-bitmap coordinates.
            Row.Bounds = PanelBounds
            Dim Width As Single = 0
            Dim offset As Single = 0
            If Not Row.RowFont Is Nothing Then RowFont = Row.RowFont
            For Each Cell As clsCell In Row.Cells
                If Cell IsNot Nothing Then
                    ' A cell with no alignment takes its header column's alignment, or else the
                    ' row default, and keeps it, because the value is written back into the cell.
                    If Cell.Alignment = CellAlignment.None Then
                        If UseHeaderRow And Me.Header.Cells.Count > Col Then
                            Cell.Alignment = Me.Header.Cells(Col).Alignment
                        Else
                            Cell.Alignment = Row.DefaultAlignment
                        End If
                    End If
                    Txt = Cell.Text
                    ' Half the padding is added before the cell and half after its column, so the
                    ' gap between columns is WidthPadding.
                    LeftOffset += (WidthPadding / 2)
                    If Cell.HasIcon Then
                        If Cell.Icon IsNot Nothing Then
                            ' IconsBM is shared by the cells of this row and is redrawn only when
                            ' the icon name differs from the last one drawn, so a repeated icon is
                            ' painted once.
                            If Cell.IconName <> IconName Then
                                Dim G2 As Graphics = Graphics.FromImage(IconsBM)
                                ' The icon is scaled to the row height minus 2 and shifted down by
                                ' half the padding.
                                G2.DrawImage(Cell.Icon, 0, CInt(RowPadding / 2), IconsBM.Width, IconsBM.Height)
                                G2.Dispose()
                                IconName = Cell.IconName
                            End If
                            IconOffset = IconsBM.Width + 2
                        Else
                            cLog.Add("icon " & Cell.IconName & " is not in the resource file.")
                        End If
                    Else
                        IconOffset = 0
                    End If

                    If Not Cell.Font Is Nothing Then StringFont = Cell.Font Else StringFont = RowFont

                    Width = G.MeasureString(Txt, StringFont).Width + IconOffset
                    ' Cells beyond ColWidths are not drawn, and C keeps the previous column's
                    ' width for the advance below.
                    If Col < ColWidths.Count Then
                        C = ColWidths(Col).Width
                        ' Selected rows use the row's highlight brush; otherwise a cell's own FG,
                        ' when set, overrides it.
                        If AllowSelectableRows And Row.Selected Then
                            TextBrush = StringFG
                        Else
                            If Cell.FG = Color.Empty Then
                                TextBrush = StringFG
                            Else
                                TextBrush = New SolidBrush(Cell.FG)
                            End If
                        End If
                        ' A cell background tints the fade strips and, unless the list is
                        ' transparent, fills the column with that colour.
                        If Cell.BG <> Color.Empty Then
                            PenLeft = New SolidBrush(Color.FromArgb(100, Cell.BG))
                            PenMiddle = New SolidBrush(Color.FromArgb(170, Cell.BG))
                            PenRight = New SolidBrush(Color.FromArgb(230, Cell.BG))
                            If Not Transparent Then
                                LineBG.Dispose()
                                LineBG = New SolidBrush(Cell.BG)
                                G.FillRectangle(LineBG, LeftOffset, TopOffset, C, RowHeight() - 1)
                            End If
                        Else
                            ' Without a cell background, the row colour is painted from this
                            ' cell's left padding to the right edge of the bitmap, covering
                            ' earlier drawing there.
                            G.FillRectangle(LineBG, LeftOffset - CSng(WidthPadding / 2), TopOffset, GridBitmap.Width - (LeftOffset + CSng(WidthPadding / 2)), RowHeight() - 1)
                            PenLeft = SplitterLeft
                            PenMiddle = SplitterMiddle
                            PenRight = SplitterRight
                        End If
                        ' Alignment applies only when the text and icon fit; wider text starts at
                        ' the left and spills toward the next column.
                        If Width < C Then
                            offset = GetOffset(Col, Width, Cell.Alignment)
                        Else
                            offset = 0
                        End If
                        If Cell.HasIcon Then
                            G.DrawImage(IconsBM, LeftOffset + offset + 1, TopOffset)
                        End If
                        G.DrawString(Txt, StringFont, TextBrush, LeftOffset + offset + IconOffset, TopOffset + (RowPadding / 2))
                        ' The fade strips appear only in fixed-width mode. With padding 12 they
                        ' cover the 9 pixels starting 3 past the column's width, in the gap before
                        ' the next column.
                        If Not AutoColumnWidths Then
                            If Width > C Then
                                G.FillRectangle(PenLeft, LeftOffset + C + WidthPadding - 9, TopOffset, 3, RowHeight() - 1)
                                G.FillRectangle(PenMiddle, LeftOffset + C + WidthPadding - 6, TopOffset, 3, RowHeight() - 1)
                                G.FillRectangle(PenRight, LeftOffset + C + WidthPadding - 3, TopOffset, 3, RowHeight() - 1)
                            End If
                        End If
                    End If
                    LeftOffset += C + (WidthPadding / 2)
                End If
                Col += 1
            Next ' adjust for last column underlying gridresample pic

            ' Fills the area to the right of the last column, except when transparent.
            If Not Transparent Then G.FillRectangle(LineBG, LeftOffset - CSng(WidthPadding / 2), TopOffset, GridBitmap.Width - (LeftOffset + CSng(WidthPadding / 2)), RowHeight() - 1)

            If AllowSelectableRows Then
                ' ListIndex + TopRowIndex turns the bitmap line back into a collection index so it
                ' can be compared with mvarFocusedIndex.
                If ListIndex + TopRowIndex = mvarFocusedIndex Then
                    If Me.Focused = True Then
                        ' FullRowSelect frames the whole width; otherwise only the first column's
                        ' width is framed.
                        If FullRowSelect Then
                            G.DrawRectangle(FocusPen, 0, TopOffset, GridBitmap.Width - 1, RowHeight() - 1)
                        Else
                            Try
                                G.DrawRectangle(FocusPen, 0, TopOffset, ColWidths(0).Width, RowHeight() - 1)
                            Catch ex As Exception
                                cLog.AddAction(ex, MethodBase.GetCurrentMethod)
                            End Try
                        End If
                    End If
                End If
            End If

            IconsBM.Dispose()
            LineBG.Dispose()
            StringFG.Dispose()
            SplitterBrush.Dispose()
            SplitterLeft.Dispose()
            SplitterMiddle.Dispose()
            SplitterRight.Dispose()
            FocusPen.Dispose()
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' The header takes one row plus 2 pixels, or 0 without a header.
    ''' </summary>
    Private Function GetRequiredHeaderHeight() As Integer
        Dim h As Integer = 0
        If UseHeaderRow Then
            h += (RowHeight() + 2)
        End If
        Return h
    End Function

    ''' <summary>
    ''' RowIndex is a collection position. Only Selected is set, nothing is redrawn, and the call
    ''' does nothing when rows are not selectable.
    ''' </summary>
    Public Sub SelectRow(RowIndex As Integer)
        Try
            If Not AllowSelectableRows Then Exit Sub
            If RowIndex >= 0 And RowIndex < GridRows.Count Then
                GridRows(RowIndex).Selected = True
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' A failed key lookup, or a Nothing row reaching FocusRow, is passed to cLog.AddAction instead
    ''' of being thrown.
    ''' </summary>
    Public Sub FocusRowByKey(Key As String, Optional WithSelect As Boolean = True)
        Try
            Dim R As clsRow = GridRows.ByKey(Key)
            FocusRow(R, WithSelect)
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Public Sub FocusRowByID(ID As Integer, Optional WithSelect As Boolean = True)
        Try
            Dim R As clsRow = GridRows.ByID(ID)
            FocusRow(R, WithSelect)
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Focus comes from the row's stored Index, so it relies on Index being current, as set by Add
    ''' or UpdateRowIndices. Other selections are left alone and nothing is redrawn. R.Index is read
    ''' outside the Try, so passing Nothing throws to the caller.
    ''' </summary>
    Public Sub FocusRow(R As clsRow, Optional WithSelect As Boolean = True)
        mvarFocusedIndex = R.Index
        If WithSelect Then
            Try
                R.Selected = True
            Catch ex As Exception
                cLog.AddAction(ex, MethodBase.GetCurrentMethod)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Draws without sorting, optionally restoring the backed-up focus first.
    ''' </summary>
    Public Sub DrawGrid(RestoreFocused As Boolean)
        If RestoreFocused Then
            mvarFocusedIndex = FocusedRowIndexBackup
        End If
        RedrawNoSort()
    End Sub
    ''' <summary>
    ''' Sorts first when SetupSort has marked the rows, then measures, draws the header and body,
    ''' and paints.
    ''' </summary>
    Public Sub DrawGrid()
        If GridRows.NeedsSort Then
            Sort()
        End If
        RedrawNoSort()
    End Sub

    ''' <summary>
    ''' MeasureColumns must come first, because the header and body bitmaps take their width from
    ''' GridWidthRequired.
    ''' </summary>
    Private Sub RedrawNoSort()
        MeasureColumns()
        If UseHeaderRow Then
            DrawHeader()
        End If
        RedrawBody()
    End Sub

    ''' <summary>
    ''' The header bitmap must match GridWidthRequired, which MeasureColumns already keeps at or
    ''' above the display width.
    ''' </summary>
    Private Function HeaderResizeRequired() As Boolean
        If HeaderBitmap Is Nothing Then
            Return True
        ElseIf HeaderBitmap.Height <> GetRequiredHeaderHeight() Or HeaderBitmap.Width <> GridWidthRequired Then
            Return True
        Else
            Return False
        End If
    End Function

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
    ''' Draws the header cells left to right into HeaderBitmap starting one pixel down, each
    ''' followed by a gray and a light gray separator at the column's right edge. ColWidths needs an
    ''' entry for every header cell, which MeasureColumns provides.
    ''' </summary>
    Private Sub DrawHeader()
        GetFontIfNeeded()
        If HeaderResizeRequired() Then
            ResizeHeader()
        End If
        Dim txt As String
        Dim G As Graphics
        Try
            G = Graphics.FromImage(HeaderBitmap)
            Dim TopPen As Pen = New Pen(Color.Gray, 1)
            Dim BottomPen As Pen = New Pen(Color.LightGray, 1)
            Dim HeaderFont As Font = Font
            Dim CellFont As Font = Font

            If Not Me.Header.RowFont Is Nothing Then HeaderFont = Me.Header.RowFont

            If Transparent Then
                G.TextRenderingHint = TextRenderingHint.SingleBitPerPixelGridFit
            Else
                G.TextRenderingHint = TextRenderingHint.AntiAliasGridFit
            End If
            G.SmoothingMode = SmoothingMode.HighQuality             ' Keep this, otherwise letters are ugly.
            G.Clear(HeaderBG)
            Dim LeftOffset As Single = 0
            Dim UpOffset As Single = 1
            Dim ColNum As Integer = 0
            Dim CellWidth As Integer
            For Each Cl As clsCell In Me.Header.Cells
                If Not Cl.Font Is Nothing Then
                    CellFont = Cl.Font
                Else
                    CellFont = HeaderFont
                End If
                If Cl.Alignment = CellAlignment.None Then
                    Cl.Alignment = Me.Header.DefaultAlignment
                End If
                txt = Cl.Text
                ' The background is cleared from the current position to the right edge before
                ' each cell, which removes anything drawn past the previous separator.
                G.FillRectangle(HeaderBGBrush, LeftOffset, UpOffset, HeaderBitmap.Width - LeftOffset, HeaderHeight())
                CellWidth = G.MeasureString(txt, CellFont).Width
                Dim offset As Integer = GetOffset(ColNum, CellWidth, Cl.Alignment)
                LeftOffset += (WidthPadding / 2)
                G.DrawString(txt, CellFont, HeaderFGBrush, LeftOffset + offset, UpOffset + (RowPadding / 2))
                ' After the text, the position moves to the end of the column, and the separator
                ' is drawn there, which is where MouseOnSplitter looks for it.
                LeftOffset += ColWidths(ColNum).Width + WidthPadding / 2
                G.DrawLine(TopPen, LeftOffset, UpOffset, LeftOffset, UpOffset + RowHeight)
                G.DrawLine(BottomPen, LeftOffset + 1, UpOffset, LeftOffset + 1, UpOffset + RowHeight())
                ColNum += 1
            Next

            G.FillRectangle(HeaderBGBrush, LeftOffset, UpOffset, HeaderBitmap.Width - LeftOffset, HeaderHeight())
            G.Dispose()
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Left and None give 0, Right gives the column width minus the text width, and anything else
    ''' centres. For a column of 80 and text of 30, Right gives 50 and centre gives 25.
    ''' </summary>
    Private Function GetOffset(Col As Integer, TextWidth As Integer, Align As CellAlignment) As Integer
        If Align = CellAlignment.Left Or Align = CellAlignment.None Then
            Return 0
        ElseIf Align = CellAlignment.Right Then
            Return ColWidths(Col).Width - TextWidth
        Else
            Return (ColWidths(Col).Width - TextWidth) / 2
        End If

    End Function

    ''' <summary>
    ''' Clears both bitmaps to their background colours.
    ''' </summary>
    Private Sub ClearBGandHG()
        Try
            Dim G As Graphics = Graphics.FromImage(HeaderBitmap)
            G.Clear(HeaderBG)
            G.Dispose()
            G = Graphics.FromImage(GridBitmap)
            G.Clear(BodyBG)
            G.Dispose()
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Recreates PicDisplay's background image whenever it is missing or differs from the client
    ''' size; a client of zero width or height gets a 50 by 50 image.
    ''' </summary>
    Private Sub CreateBackgroundIfNeeded()
        Try
            Dim create As Boolean = False
            If PicDisplay.BackgroundImage Is Nothing Then
                create = True
            ElseIf PicDisplay.BackgroundImage.Width <> PicDisplay.ClientSize.Width Then
                create = True
            ElseIf PicDisplay.BackgroundImage.Height <> PicDisplay.ClientSize.Height Then
                create = True
            End If
            If create Then
                If PicDisplay.ClientSize.Width < 1 Or Me.PicDisplay.ClientSize.Height < 1 Then
                    PicDisplay.BackgroundImage = New Bitmap(50, 50)
                Else
                    PicDisplay.BackgroundImage = New Bitmap(PicDisplay.ClientSize.Width, PicDisplay.ClientSize.Height)
                End If
            End If
        Catch ex As Exception
            PicDisplay.BackgroundImage = New Bitmap(50, 50)
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub
#End Region

#Region "Sort"

    ''' <summary>
    ''' Records the sort and turns KeepSorted on for good; the rows are sorted at the next
    ''' DrawGrid() or Sort call.
    ''' </summary>
    Public Sub SetupSort(ColNum As Integer, Order As SortOrder)
        CurrentSortCol = ColNum
        CurrentSort = Order
        KeepSorted = True
        GridRows.NeedsSort = True
    End Sub

    ''' <summary>
    ''' Copies the rows to an array, sorts it with clsRowComparer, then clears GridRows and re-adds
    ''' the rows in the new order. If the sort throws, the rows are re-added in their array order.
    ''' </summary>
    Private Sub SortRowsOnColumn(ColNum As Integer, Order As SortOrder)
        Dim Rows(GridRows.Count - 1) As clsRow
        For i As Integer = 0 To GridRows.Count - 1
            Rows(i) = GridRows(i)
        Next
        Dim CellComparer As clsRowComparer = New clsRowComparer
        CellComparer.SortOrder = Order
        CellComparer.SortCol = ColNum
        Try

            System.Array.Sort(Rows, CellComparer)
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try

        GridRows.Clear()
        ' Suppression on the collection is held during the re-adds and then cleared outright
        ' rather than decremented.
        GridRows.SuppressUpdate()
        For Each r As clsRow In Rows
            ' Re-adding keeps each row's DefaultAlignment. It also
            ' swaps a clr_GridBG background for BodyBG again. Keys cannot clash because the rows
            ' came from this same collection.
            Me.Add(r, r.DefaultAlignment)
        Next
        GridRows.ClearSuppressCount()
        GridRows.RenumberRows()
    End Sub

    ''' <summary>
    ''' Sorts only when KeepSorted is on and rows exist; the column check looks only at the first
    ''' row's cell count.
    ''' </summary>
    Public Sub Sort()
        If KeepSorted Then
            If GridRows.Count > 0 Then
                If GridRows(0).Cells.Count >= CurrentSortCol Then
                    SortRowsOnColumn(CurrentSortCol, CurrentSort)
                End If
            End If
        End If
    End Sub

#End Region


#Region "Column widths"


    ''' <summary>
    ''' A point counts as on a splitter within 3 pixels either side of a column's right edge. With
    ''' CanvasXLoc 0, widths 50 and 70 and padding 12, the edges are at 62 and 144; X=64 lies in
    ''' column 1 by ColIndexAt, but the loop still finds edge 62 and returns 0.
    ''' </summary>
    Private Function MouseOnSplitter(MouseLoc As Point) As Integer
        ' returns an integer which is the column to it's left or -1 if not on a splitter
        If MouseLoc.Y > HeaderHeight() Then
            Return -1
        Else
            Dim Found As Integer = -1
            Dim i As Integer = ColIndexAt(MouseLoc.X)
            If i >= 0 Then
                Dim TotalWidth As Integer = Me.CanvasXLoc
                For i2 As Integer = 0 To i
                    TotalWidth += (ColWidths(i2).Width + WidthPadding)
                    If MouseLoc.X >= TotalWidth - 3 And MouseLoc.X <= TotalWidth + 3 Then
                        Found = i2
                        Exit For
                    End If
                Next
            End If
            Return Found
        End If
    End Function

    ''' <summary>
    ''' Right edge of column SplitterNumber on the display, including the scroll offset; it uses the
    ''' same sum as MouseOnSplitter.
    ''' </summary>
    Private Function GetSplitterLoc(SplitterNumber As Integer) As Integer
        Dim i As Integer
        Dim Total As Integer = Me.CanvasXLoc
        For i = 0 To SplitterNumber
            Total += (ColWidths(i).Width + WidthPadding)
        Next
        Return Total
    End Function
#End Region


#Region "Enumerator"

    ''' <summary>
    ''' Enumerating the control enumerates GridRows directly.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.Generic.IEnumerator(Of clsRow) Implements System.Collections.Generic.IEnumerable(Of clsRow).GetEnumerator
        Return GridRows.GetEnumerator
    End Function

    Private Function GetEnumerator1() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return GridRows.GetEnumerator
    End Function

#End Region

#Region "Scroll bars"
    ''' <summary>
    ''' The scrollbar value is the top collection row; RedrawBody computes TopRowIndex again on its
    ''' way.
    ''' </summary>
    Private Sub ScrollBar1_ValueChanged(sender As Object, e As EventArgs) Handles ScrollV.ValueChanged
        CalcTopRowIndex(ScrollV.Value)
        RedrawBody()
    End Sub

    ''' <summary>
    ''' When all rows fit, the top is 0. Otherwise the value is used, but a top that would reach the
    ''' end becomes Count - VisibleRows + 1. With 30 rows, 10 visible and a value of 25, this gives
    ''' 21, which DrawBodyInternal then reduces to 20.
    ''' </summary>
    Private Sub CalcTopRowIndex(ScrollValue As Integer)
        If Me.GridRows.Count < VisibleRows Then
            TopRowIndex = 0
        Else
            TopRowIndex = ScrollValue
            If TopRowIndex + VisibleRows >= GridRows.Count Then
                TopRowIndex = GridRows.Count - VisibleRows + 1
            End If
            If TopRowIndex < 0 Then
                TopRowIndex = 0
            End If
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Returns the header bitmap's real height, so it reflects the last ResizeHeader.
    ''' </summary>
    Private Function HeaderHeight() As Integer
        If UseHeaderRow Then
            Return HeaderBitmap.Height
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' A resize runs a full DrawGrid, which may sort and re-measures the columns.
    ''' </summary>
    Private Sub ListControl_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        CreateBackgroundIfNeeded()
        DrawGrid()
    End Sub

    ''' <summary>
    ''' Adds up column widths plus padding, starting from the scroll offset; an X past the last
    ''' column gives -1. With CanvasXLoc -30, widths 50 and 70 and padding 12, the edges are at 32
    ''' and 114, so X=40 is column 1.
    ''' </summary>
    Private Function ColIndexAt(MouseX As Integer) As Integer
        Dim Total As Integer = Me.CanvasXLoc
        Dim i As Integer = 0
        For Each S As SizeF In ColWidths
            Total += CInt(S.Width + WidthPadding)
            If MouseX <= Total Then
                Return i
            End If
            i += 1
        Next
        Return -1
    End Function

    Public ReadOnly Property RowCount() As Integer
        Get
            Return GridRows.Count
        End Get
    End Property

    Public ReadOnly Property Row(RowIndex As Integer) As clsRow
        Get
            Return GridRows(RowIndex)
        End Get
    End Property

    ''' <summary>
    ''' Clears focus as well as selection; DeselectAll on its own keeps the focus.
    ''' </summary>
    Public Sub DeselectAllAndDefocus(Optional WithRedraw As Boolean = False)
        mvarFocusedIndex = -1
        DeselectAll(WithRedraw)
    End Sub

    Public Sub DeselectAll(Optional WithRedraw As Boolean = False)
        For Each r As clsRow In GridRows
            r.Selected = False
        Next
        If WithRedraw Then
            RedrawBody()
        End If
    End Sub

    ''' <summary>
    ''' The drawn image lives in PicDisplay, so invalidation is passed on to it.
    ''' </summary>
    Private Sub ListControl_Invalidated(sender As Object, e As InvalidateEventArgs) Handles MyBase.Invalidated
        PicDisplay.Invalidate(e.InvalidRect)
    End Sub

    ''' <summary>
    ''' Moves focus by HowMuch from the focused row's stored Index, stopping at the last row; a
    ''' result below 0 is ignored. With 10 rows and focus on row 9, +1 gives 10, which is clamped to
    ''' 9. The row is then scrolled into view.
    ''' </summary>
    Private Sub IncrementFocused(HowMuch As Integer)
        Dim i As Integer
        Try
            If NoRows() Then
                FocusedItem = Nothing
            End If
            If NoFocus() Then
                Exit Sub
            End If
            i = FocusedRow.Index + HowMuch
            If i >= 0 Then
                If i >= GridRows.Count Then
                    i = GridRows.Count - 1
                End If
                FocusedItem = GridRows.ByIndex(i)
                EnsureFocusedVisible()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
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
    ''' Works like IncrementFocused in the other direction, stopping at row 0.
    ''' </summary>
    Private Sub DecrementFocused(HowMuch As Integer)

        Dim i As Integer
        If NoRows() Then
            FocusedItem = Nothing
        End If
        If NoFocus() Then
            Exit Sub
        End If
        i = FocusedRow.Index - HowMuch
        If i < 0 Then
            i = 0
        End If
        FocusedItem = GridRows.ByIndex(i)
        EnsureFocusedVisible()
    End Sub

    Private Sub EnsureFocusedVisible()
        EnsureVisible(FocusedIndex)
    End Sub

    ''' <summary>
    ''' EnsureVisible ignores an index outside 0 to Count - 1.
    ''' </summary>
    Public Sub EnsureVisibleByKey(Key As String)
        EnsureVisible(GridRows.IndexOfKey(Key))
    End Sub

    Public Sub EnsureVisibleByRow(Row As clsRow)
        If Row IsNot Nothing Then
            Dim idx As Integer
            Try
                idx = GridRows.IndexOfItem(Row)
                EnsureVisible(idx)
            Catch ex As Exception
                cLog.AddAction(ex, MethodBase.GetCurrentMethod)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' RowIndex is a collection position. A row counts as visible only above the last visible line,
    ''' which may be cut off. With 100 rows, 10 visible and the top at 20, row 25 needs no scroll;
    ''' row 35 gives RowsDown 5 and a scroll value of 26, limited to Count - VisibleRows.
    ''' </summary>
    Public Sub EnsureVisible(RowIndex As Integer)
        Try
            If VisibleRows >= GridRows.Count Then
                ' When every row fits, the list is scrolled to the top.
                ScrollV.Value = ScrollV.Minimum
            ElseIf RowIndex >= 0 And RowIndex < GridRows.Count Then
                If RowIndex >= TopRowIndex And RowIndex < TopRowIndex + VisibleRows - 1 Then
                    'ok, the focused row is within the last item less one (last one could be pushed off if we scroll down so one is partially cut)
                    'No need to scroll
                Else
                    If RowIndex < TopRowIndex Then
                        ' Then it's above the top item. Make the top item focused row.
                        ScrollV.Value = RowIndex
                    ElseIf RowIndex = GridRows.Count Then
                        'We are skipping to the end of the grid
                        ScrollV.Value = ScrollV.Maximum
                    ElseIf RowIndex >= TopRowIndex + VisibleRows - 1 Then
                        Dim RowsDown As Integer = RowIndex - TopRowIndex - VisibleRows
                        Dim Value As Integer = TopRowIndex + RowsDown + 1
                        If Value > GridRows.Count - VisibleRows Then Value = GridRows.Count - VisibleRows
                        ScrollV.Value = Value
                        ' Make the top item or item below the focused item.
                        'RowIndex is bigger than the number of rows drawn.
                    End If
                End If
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the row's stored Index, and gives -1 for an unknown key.
    ''' </summary>
    Private Function IndexFromKey(Key As String) As Integer
        Dim idx As Integer = -1
        If GridRows.ContainsKey(Key) Then
            idx = GridRows.ByKey(Key).Index
        End If
        Return idx
    End Function


    ''' <summary>
    ''' CalcTopRowIndex clamps the requested row before it becomes the scroll value.
    ''' </summary>
    Public Sub MakeTop(RowIndex As Integer)
        CalcTopRowIndex(RowIndex)
        ScrollV.Value = TopRowIndex
        RedrawBody()
    End Sub
    ''' <summary>
    ''' The order matters. Outstanding SuppressUpdate calls are cleared so the scrollbar maximum
    ''' updates, the body bitmap is drawn, Index values are renumbered to match positions, and then
    ''' the bitmaps are painted onto the display.
    ''' </summary>
    Public Sub RedrawBody()
        GetFontIfNeeded()
        ClearSuppressCount()
        DrawBodyInternal()
        UpdateRowIndices()
        PaintGrid()
    End Sub

    ''' <summary>
    ''' Keeps Row.Index equal to the position in GridRows, which FocusRow, IncrementFocused and the
    ''' FocusedRow setter rely on.
    ''' </summary>
    Private Sub UpdateRowIndices()
        Dim i As Integer = 0
        For Each Row As clsRow In GridRows
            Row.Index = i
            i += 1
        Next
    End Sub

    Private Sub ResetMouseCursor()
        If Me.Cursor <> Cursors.Default Then
            Me.Cursor = Cursors.Default
        End If
    End Sub

#Region "mouse handler code"
    ''' <summary>
    ''' Decides the gesture from the button, the area and the modifier keys. A right click focuses a
    ''' row. A header press starts a splitter drag or a sort. A body press selects, toggles,
    ''' range-selects or starts a rubber band, and AllowDrop may arm a drag. DoingWhat carries the
    ''' choice to MouseMove and MouseUp.
    ''' </summary>
    Private Sub PicDisplay_MouseDown(sender As Object, e As MouseEventArgs) Handles PicDisplay.MouseDown
        DeselectIfNotDragging = False
        DragFromPoint = e.Location
        DoingWhat = MouseTask.None

        Try
            If e.Button = Windows.Forms.MouseButtons.Right And Me.AllowSelectableRows Then
                ' Right clicks are clamped to a real row, so a click below the last row hits the
                ' last row.
                Dim i As Integer = RowIndexAt(e.Y)
                i = RestrictToValid(i)
                If i >= 0 Then
                    ' With exactly one row selected, it is cleared first so the selection moves to
                    ' the clicked row; with several selected, they stay selected and the clicked
                    ' row is added.
                    If SelectedRows.Count = 1 Then
                        DeselectAll()
                    End If
                    FocusRow(GridRows.ByIndex(i))
                    RedrawBody()
                End If
            ElseIf e.Button = Windows.Forms.MouseButtons.Left And Me.AllowFormMoving And Not AllowSelectableRows Then
                If e.Y > HeaderHeight() Then
                    RaiseEvent StartFormMove()
                End If
            ElseIf e.Button = Windows.Forms.MouseButtons.Left And e.Y < HeaderHeight() Then      ' Mouse event is on the header
                Me.CurrentSplitter = Me.MouseOnSplitter(e.Location)
                If Me.CurrentSplitter >= 0 Then     'Clicked on a splitter
                    DoingWhat = MouseTask.Splittermove
                    ' Dragging a splitter switches to fixed widths: the other columns keep their
                    ' current widths as FixedWidth, and the dragged column gets its width in
                    ' MouseMove.
                    If Me.AutoColumnWidths Then
                        For i As Integer = 0 To Me.Header.Cells.Count - 1
                            If i <> Me.CurrentSplitter Then
                                Me.Header.Cells(i).FixedWidth = ColWidths(i).Width
                            End If
                        Next
                        Me.AutoColumnWidths = False
                    End If
                Else
                    Dim idx As Integer = ColIndexAt(e.X)
                    If idx >= 0 And AllowUserSorting Then
                        ' Clicking the sorted column flips the order, and another column starts
                        ' ascending. From ascending on column 1, a click on column 1 gives
                        ' descending, and a click on column 2 gives ascending on column 2.
                        If idx = CurrentSortCol Then
                            If CurrentSort = SortOrder.Ascending Then
                                CurrentSort = SortOrder.Descending
                            Else
                                CurrentSort = SortOrder.Ascending
                            End If
                        Else
                            CurrentSort = SortOrder.Ascending
                        End If
                        SetupSort(idx, CurrentSort)
                        Sort()

                        RedrawBody()
                    ElseIf AllowFormMoving Then
                        RaiseEvent StartFormMove()
                    End If
                End If
            ElseIf e.Button = Windows.Forms.MouseButtons.Left Then      ' Mouse event is on the grid body
                Dim row As Integer = RowIndexAt(e.Y)
                Dim i As Integer = IsValidRow(row)
                ' A press on empty space clears selection and focus and starts a rubber-band
                ' selection.
                If i < 0 Then
                    DeselectAllAndDefocus(True)
                    TempFirstSelected = -1
                    DoingWhat = MouseTask.HighlightRect
                    DeselectIfNotDragging = True
                Else                         'Clicked on a row.
                    If Me.AllowSelectableRows Then
                        If modMy.MyComputer.Keyboard.ShiftKeyDown Then
                            ' Shift selects from the anchor TempFirstSelected to the clicked row
                            ' inclusive, in either direction; without an anchor, nothing happens.
                            If Me.AllowMultiSelect And TempFirstSelected > -1 Then
                                DoingWhat = MouseTask.Multiselect
                                DeselectAll()
                                SelectRow(TempFirstSelected)
                                Dim Step1 As Integer = 1
                                If i >= GridRows.Count Then
                                    i = GridRows.Count - 1
                                End If
                                If i < TempFirstSelected Then
                                    Step1 = -1
                                Else
                                    Step1 = 1
                                End If
                                For j As Integer = TempFirstSelected To i Step Step1
                                    Try
                                        GridRows(j).Selected = True
                                    Catch ex As Exception
                                        cLog.AddAction(ex, MethodBase.GetCurrentMethod)
                                    End Try
                                Next
                                'Rather than toggle, we want to select all rows from the previously selected row to this one
                                'inclusive.

                                RedrawBody()
                            End If
                        ElseIf modMy.MyComputer.Keyboard.CtrlKeyDown Then
                            ' Ctrl toggles the clicked row and focuses it, leaving the other rows
                            ' as they are.
                            If i >= 0 Then
                                ToggleRowAndFocus(i, False)
                            End If
                        ElseIf SelectedRows.Count >= 1 And SelectedRows.Contains(GridRows.ByIndex(i).Key) Then
                            DeselectIfNotDragging = True
                            If i >= 0 Then
                                FocusRow(GridRows.ByIndex(i))
                            End If
                        Else
                            ' A plain click makes the row the only selected and focused one, since
                            ' FocusRow selects by default.
                            If i >= 0 Then
                                DeselectAllAndDefocus()
                                FocusRow(GridRows.ByIndex(i))
                                RedrawBody()
                            End If
                        End If
                    End If
                    ' Arms a drag that MouseMove starts after more than 3 pixels of movement.
                    If Me.AllowDrop Then
                        DoingWhat = MouseTask.StartedDrag
                    End If
                End If
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Carries on the gesture chosen in MouseDown while the left button is held; with no gesture,
    ''' it shows the resize cursor over header splitters.
    ''' </summary>
    Private Sub PicDisplay_MouseMove(sender As Object, e As MouseEventArgs) Handles PicDisplay.MouseMove
        If e.Button <> Windows.Forms.MouseButtons.Left Then
            DoingWhat = MouseTask.None
        End If
        Try
            Select Case DoingWhat
                Case MouseTask.None
                    If e.Y <= HeaderHeight() Then
                        Dim i As Integer = MouseOnSplitter(e.Location)
                        If i >= 0 Then
                            Me.Cursor = Cursors.SizeWE
                        Else
                            ResetMouseCursor()
                        End If
                    Else
                        ResetMouseCursor()
                    End If
                Case MouseTask.HighlightRect
                    ResetMouseCursor()
                    ' Moves of 3 pixels or less are ignored. A negative drag is flipped so the
                    ' rectangle grows from its top-left corner: dragging from y=100 up to y=60
                    ' gives top 60 and height 40.
                    If Math.Abs(e.Location.X - DragFromPoint.X) > 3 Or Math.Abs(e.Location.Y - DragFromPoint.Y) > 3 Then
                        Dim Height As Integer = e.Y - DragFromPoint.Y
                        Dim Width As Integer = e.X - DragFromPoint.X
                        Dim Rect As Rectangle
                        Dim Q As Point = DragFromPoint
                        If Height < 0 Then
                            Q.Y += Height
                            Height = 0 - Height
                        End If
                        If Width < 0 Then
                            Q.X += Width
                            Width = 0 - Width
                        End If
                        Rect = New Rectangle(Q, New Size(Width, Height))
                        ' The selection is rebuilt on each move from the rows the rectangle spans,
                        ' sampled once per row height; SelectRow ignores positions outside the
                        ' list.
                        DeselectAll()
                        Dim PrevRow As Integer = -1
                        Dim CurrentRow As Integer = -1
                        CurrentRow = RowIndexAt(Rect.Y)
                        SelectRow(CurrentRow)
                        PrevRow = CurrentRow
                        For i As Integer = 0 To Rect.Height - 1 Step RowHeight()
                            CurrentRow = RowIndexAt(Rect.Y + i)
                            If CurrentRow <> PrevRow Then
                                SelectRow(CurrentRow)
                                PrevRow = CurrentRow
                            End If
                        Next
                        RedrawBody()

                    End If

                Case MouseTask.StartedDrag
                    ' A drag starts only with a selection and after more than 3 pixels of
                    ' movement. ItemDrag is raised first, and the data object carries this
                    ' control.
                    If SelectedRows.Count = 0 Then
                        DoingWhat = MouseTask.None
                    ElseIf Math.Abs(e.Location.X - DragFromPoint.X) > 3 Or Math.Abs(e.Location.Y - DragFromPoint.Y) > 3 Then
                        DoingWhat = MouseTask.InDrag
                        Dim DO1 As New DataObject
                        DO1.SetData(Me)
                        RaiseEvent ItemDrag(Me, New DragEventArgs(DO1, 0, e.X, e.Y, DragDropEffects.Move, DragDropEffects.Move))
                        ' DoDragDrop returns only when the drop completes or is cancelled.
                        MyBase.DoDragDrop(DO1, DragDropEffects.Move)
                    End If
                Case MouseTask.Splittermove
                    Me.Cursor = Cursors.SizeWE
                    Dim LastX As Integer = e.X
                    Dim Prev As Integer = GetSplitterLoc(Me.CurrentSplitter)
                    ' The width changes by the distance from the splitter to the mouse: a splitter
                    ' at 150 and the mouse at 170 give +20. The result is stored as the header
                    ' cell's FixedWidth, which MeasureColumns in RedrawNoSort copies into
                    ' ColWidths; widths of 0 or less are ignored.
                    Dim ChangeOfWidth As Integer = LastX - Prev
                    Dim NewWidth As Single = ColWidths(Me.CurrentSplitter).Width + ChangeOfWidth
                    If NewWidth > 0 Then
                        Me.Header.Cells(Me.CurrentSplitter).FixedWidth = NewWidth
                    End If
                    RedrawNoSort()
            End Select


        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Finishes the gesture: a splitter drag is redrawn, a rubber band simply ends, and other cases
    ''' set the focus on release.
    ''' </summary>
    Private Sub PicDisplay_MouseUp(sender As Object, e As MouseEventArgs) Handles PicDisplay.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Try
                Select Case DoingWhat
                    Case MouseTask.Splittermove
                        DoingWhat = MouseTask.None
                        If e.Button = Windows.Forms.MouseButtons.Left Then
                            RedrawNoSort()
                        End If
                    Case MouseTask.HighlightRect
                        DoingWhat = MouseTask.None
                    Case Else
                        ' Releasing the mouse below the header sets the focus to the row under the
                        ' pointer, and selects it unless Ctrl is held. Releasing over empty space
                        ' clears both.
                        If Not modMy.MyComputer.Keyboard.ShiftKeyDown And AllowSelectableRows And e.Y >= HeaderHeight() Then
                            ' The released row becomes the anchor for a later Shift+click range.
                            ' RowIndexAt is not validated here, hence the range check below.
                            TempFirstSelected = RowIndexAt(e.Y)
                            If TempFirstSelected >= 0 And TempFirstSelected < GridRows.Count Then
                                If DeselectIfNotDragging Then
                                    DeselectAllAndDefocus()
                                    DeselectIfNotDragging = False
                                End If
                                If Not modMy.MyComputer.Keyboard.CtrlKeyDown Then
                                    GridRows(TempFirstSelected).Selected = True
                                End If
                                mvarFocusedIndex = TempFirstSelected
                                RaiseEvent SelectedIndexChanged(Me, New System.EventArgs)
                            Else
                                DeselectAllAndDefocus()
                            End If
                            RedrawBody()
                        End If
                End Select
                If e.Button = Windows.Forms.MouseButtons.Left Then
                    ResetMouseCursor()
                End If
            Catch ex As Exception
                cLog.AddAction(ex, MethodBase.GetCurrentMethod)
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Each wheel event moves by one LargeChange. If the scrollbar rejects the new value, the
    ''' exception goes to cLog.AddAction and the redraw still runs.
    ''' </summary>
    Private Sub PicDisplay_MouseWheel(sender As Object, e As MouseEventArgs) Handles PicDisplay.MouseWheel
        Try
            If e.Delta > 0 Then
                ScrollV.Value -= ScrollV.LargeChange
            Else
                ScrollV.Value += ScrollV.LargeChange
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
        RedrawBody()
    End Sub

    ''' <summary>
    ''' Drops onto the display are accepted as copy, move or scroll when AllowDrop is on, and the
    ''' event is then passed on.
    ''' </summary>
    Private Sub PicDisplay_DragEnter(sender As Object, e As DragEventArgs) Handles PicDisplay.DragEnter
        If Me.AllowDrop Then
            e.Effect = DragDropEffects.Copy Or DragDropEffects.Move Or DragDropEffects.Scroll
            RaiseEvent DragEnter(sender, e)
        End If
    End Sub

    Private Sub PicDisplay_DragDrop(sender As Object, e As DragEventArgs) Handles PicDisplay.DragDrop
        If Me.AllowDrop Then
            ' A drop is passed on only if the source allows moving or copying.
            If (e.AllowedEffect And DragDropEffects.Move) Or (e.AllowedEffect And DragDropEffects.Copy) Then
                HandleDragDrop(e)
            End If
        End If
    End Sub

    Private Sub HandleDragDrop(e As DragEventArgs)
        RaiseEvent DragDrop(Me, e)
    End Sub

    Private Sub PicDisplay_DragOver(sender As Object, e As DragEventArgs) Handles PicDisplay.DragOver
        RaiseEvent DragOver(sender, e)
    End Sub


#End Region


    ''' <summary>
    ''' Rebuilds the text brushes; the header text colour is BodyFG passed through DimOrBrighten
    ''' with 40.
    ''' </summary>
    Private Sub CreateFGBrushes()
        GridFGBrush = New SolidBrush(BodyFG)
        HeaderFG = DimOrBrighten(BodyFG, 40)
        HeaderFGBrush = New SolidBrush(mvarHeaderFG)
    End Sub

    ''' <summary>
    ''' Rebuilds the background brushes; the header background is BodyBG passed through
    ''' DimOrBrighten with 40.
    ''' </summary>
    Private Sub CreateBGBrushes()
        GridBGBrush = New SolidBrush(BodyBG)
        mvarHeaderBG = DimOrBrighten(BodyBG, 40)
        mvarHeaderBGBrush = New SolidBrush(HeaderBG)
    End Sub

    ''' <summary>
    ''' Both scrollbars are tinted with BodyBG passed through DimOrBrighten with 20.
    ''' </summary>
    Private Sub UpdateScrollbarBG()
        ScrollV.SetBarBG(DimOrBrighten(BodyBG, 20))
        ScrollH.SetBarBG(DimOrBrighten(BodyBG, 20))
    End Sub

    ''' <summary>
    ''' The Autosize menu closes when the pointer leaves its item.
    ''' </summary>
    Private Sub Autosize_Mouseleave(sender As Object, e As EventArgs)
        ctxHeader.Visible = False
    End Sub

    ''' <summary>
    ''' Auto mode only widens columns, so the widths are cleared and measured again from the start.
    ''' </summary>
    Private Sub Autosize_Click(sender As Object, e As EventArgs)
        Try
            AutoColumnWidths = True
            Me.ColWidths.Clear()
            RecalcHeader()
            DrawGrid()
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' The row comes from the current mouse position mapped into PicDisplay. Focus moves there
    ''' without selecting or redrawing, and MouseDoubleclick is raised either way.
    ''' </summary>
    Private Sub PicDisplay_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles PicDisplay.MouseDoubleClick
        Dim pt As Point = PicDisplay.PointToClient(Control.MousePosition)
        Dim idx, i As Integer
        If pt.Y > HeaderHeight() Then
            idx = RowIndexAt(pt.Y)
            i = IsValidRow(idx)
            If i >= 0 Then
                mvarFocusedIndex = i
            End If
        End If
        RaiseEvent MouseDoubleclick(Me, e)
    End Sub

    ''' <summary>
    ''' Clamps to the range 0 to Count - 1. On an empty list, a negative input gives 0 and any other
    ''' input gives -1.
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

    Private Function IsValidRow(Value As Integer) As Integer 'If it is invalid it returns -1 else returns Value
        If GridRows.Count = 0 Then
            Return -1
        ElseIf Value >= 0 And Value < GridRows.Count Then
            Return Value
        Else
            Return -1
        End If

    End Function

#Region "Control events"

    ''' <summary>
    ''' PaintGrid sets ScrollH itself inside a SuppressUpdate pair; this check keeps that change
    ''' from painting a second time.
    ''' </summary>
    Private Sub CustomScrollbarH1_ValueChanged(sender As Object, e As EventArgs) Handles ScrollH.ValueChanged
        If Not Suppressed() Then
            PaintGrid()
        End If
    End Sub

    ''' <summary>
    ''' A right click on the header opens the Autosize menu 10 pixels up and left of the pointer, so
    ''' the pointer starts over it. Left clicks are passed on as MouseClick.
    ''' </summary>
    Private Sub PicDisplay_MouseClick(sender As Object, e As MouseEventArgs) Handles PicDisplay.MouseClick
        Me.Focus()
        If e.Button = Windows.Forms.MouseButtons.Right And e.Y <= HeaderHeight() Then
            ctxHeader.Show(Control.MousePosition - New Size(10, 10))
        End If
        If e.Button = Windows.Forms.MouseButtons.Left Then
            RaiseEvent MouseClick(sender, e)
        End If
    End Sub

    Private Sub CustomScrollbarH1_Load(sender As Object, e As EventArgs) Handles ScrollH.Load

    End Sub


    ''' <summary>
    ''' A click on the display is reported as GotFocus.
    ''' </summary>
    Private Sub PicDisplay_Click(sender As Object, e As EventArgs) Handles PicDisplay.Click
        RaiseEvent GotFocus(sender, e)
    End Sub

    ''' <summary>
    ''' ClearSelected redraws with DrawGrid, so it may also sort.
    ''' </summary>
    Public Sub ClearSelected()
        DeselectAll()
        DrawGrid()
    End Sub

    ''' <summary>
    ''' The row at the saved index, or Nothing when that index is out of range.
    ''' </summary>
    Private ReadOnly Property FocusedRowBackup() As clsRow
        Get
            If FocusedRowIndexBackup >= 0 And FocusedRowIndexBackup < GridRows.Count Then
                Return GridRows.ByIndex(FocusedRowIndexBackup)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Saves the focused index only when a row is focused; otherwise the earlier backup stays.
    ''' </summary>
    Public Sub StoreFocused()
        Try
            If FocusedRow Is Nothing Then Exit Sub 'backup.
            FocusedRowIndexBackup = FocusedIndex
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' With a usable backup, focuses and selects that row. Without one, a list with rows and no
    ''' focus focuses and selects row 0; otherwise focus and backup are set to -1. The focused row
    ''' is then scrolled into view.
    ''' </summary>
    Public Sub RestoreFocused()      'this may become an issue incase the list was unfocused when deselect was invoked so that backup has been lost and the the first
        If FocusedRowBackup Is Nothing Then
            If FocusedItem Is Nothing And GridRows.Count > 0 Then
                FocusRow(GridRows(0))
                FocusedRowIndexBackup = 0
            Else
                mvarFocusedIndex = -1
                FocusedRowIndexBackup = -1
            End If
        Else
            FocusRow(FocusedRowBackup)
        End If
        EnsureFocusedVisible()
    End Sub

    Private Sub SJList_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove


    End Sub

    Private Sub HighlightTargetRow(Y As Integer)
        HighlightTargetRow(New Point(0, Y))
    End Sub
    Private Sub HighlightTargetRow(Loc As Point)
        Dim P As Point = PointToClient(New Point(Loc.X, Loc.Y))
        Dim Row As clsRow = GetItemAt(P.Y)
    End Sub

    ''' <summary>
    ''' Highlight colours and the focus frame depend on focus, so gaining focus here and leaving in
    ''' the next handler both redraw.
    ''' </summary>
    Private Sub SJList_GotFocus(sender As Object, e As EventArgs) Handles Me.GotFocus
        RedrawBody()
    End Sub

    Private Sub SJList_LostFocus(sender As Object, e As EventArgs) Handles Me.Leave
        RedrawBody()
        RaiseEvent Leave(sender, e)
    End Sub

    Private Sub PicDisplay_LostFocus(sender As Object, e As EventArgs) Handles PicDisplay.Leave
        RaiseEvent Leave(sender, e)
    End Sub

    Private Sub PicDisplay_Resize(sender As Object, e As EventArgs) Handles PicDisplay.Resize

    End Sub

    Private Sub HandleKeyDown(sender As Object, e As KeyEventArgs)
        HandleKeyDown(e.KeyCode)
    End Sub
    ''' <summary>
    ''' Down and Up move focus by one row, and Home and End jump to the first or last row. Without
    ''' Shift the selection is cleared first, then the focused row is selected. SelectedIndexChanged
    ''' is raised when no row was focused before or when the focused row no longer Equals the
    ''' previous one.
    ''' </summary>
    Private Sub HandleKeyDown(Keycode As System.Windows.Forms.Keys)
        Dim changed As Boolean
        Dim shift As Boolean

        Try
            If modMy.MyComputer.Keyboard.ShiftKeyDown Then
                shift = True
            End If
            Dim RowExisted As clsRow = FocusedRow
            If (Keycode) = Keys.Down Then
                IncrementFocused(1)
                changed = True
            ElseIf (Keycode) = Keys.Up Then
                DecrementFocused(1)
                changed = True
            ElseIf (Keycode) = Keys.Home Then
                ScrollV.Value = ScrollV.Minimum
                FocusedRow = GridRows(0)
                changed = True
            ElseIf (Keycode) = Keys.End Then
                ScrollV.Value = ScrollV.Maximum
                FocusedRow = GridRows(GridRows.Count - 1)
                changed = True
            End If
            If changed Then
                If Not shift Then DeselectAll()
                If FocusedRow IsNot Nothing Then
                    FocusedRow.Selected = True
                End If
                ' DrawGrid also sorts again when the rows are marked for sorting.
                DrawGrid()
                Try
                    If RowExisted Is Nothing OrElse Not RowExisted.Equals(FocusedRow) Then
                        RaiseEvent SelectedIndexChanged(Me, New System.EventArgs)
                    End If
                Catch ex As Exception

                End Try

            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' Marking these keys as input keys keeps them from moving focus to another control, so the
    ''' KeyDown handlers receive them.
    ''' </summary>
    Private Sub PicDisplay_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles PicDisplay.PreviewKeyDown
        Select Case e.KeyValue
            Case Keys.Down, Keys.End, Keys.Home, Keys.Up, Keys.PageDown, Keys.PageUp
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

    Private Sub SJList_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles Me.PreviewKeyDown
        Select Case e.KeyValue
            Case Keys.Down, Keys.End, Keys.Home, Keys.Up, Keys.PageDown, Keys.PageUp
                e.IsInputKey = True
        End Select
    End Sub

    ' Purpose: Arrows scroll and change focus.

    Private Sub SJList_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Key presses on the control, PicDisplay, ScrollH and ScrollV are all routed to
        ' HandleKeyDown.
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
    ''' ScrollV reports keys through its own KeyDownCustom event, which is forwarded here.
    ''' </summary>
    Private Sub ScrollV_KeyDownCustom(KeyValue As Keys) Handles ScrollV.KeyDownCustom
        HandleKeyDown(KeyValue)
    End Sub

    Private Sub SJList_QueryAccessibilityHelp(sender As Object, e As QueryAccessibilityHelpEventArgs) Handles Me.QueryAccessibilityHelp

    End Sub

    ''' <summary>
    ''' Validation redraws the body, and any exception is discarded.
    ''' </summary>
    Private Sub SJList_Validating(sender As Object, e As CancelEventArgs) Handles Me.Validating
        Try
            RedrawBody()
        Catch ex As Exception

        End Try

    End Sub


#End Region


End Class
End Namespace
