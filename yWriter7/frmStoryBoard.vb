' Draws the project's scenes as a grid of cards, one column per scene in chapter order and one row
' per viewpoint character, with row 1 reserved for scenes that have no viewpoint.
' RefreshStoryboard rebuilds everything through Setup (card size, font, row colours, the row and
' column lookup collections, scrollbars) and then paints the visible window, starting at TopRow
' and LeftCol, into a fresh bitmap shown in picStoryBoard. Most project change notifications are
' queued and applied only when ProcessQueue is called, each one causing a full refresh. When
' editing is enabled, dragging a card sets its viewpoint to the drop row and, if dropped on
' another column, moves the scene in front of that column's scene. Printing reuses the same
' drawing routine, paging across the columns and then down the rows, while SuppressChange is a
' shared counter that blocks refreshes while drawing or saving is underway.
Imports LibLorbeto
Imports LibLorbeto.cColours
Imports LibLorbetoWin
Imports LibLorbetoWin.Globals.modGlobals
Imports LibYW7
Imports yWriter7.modVariables

Friend Class frmStoryBoard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Raised only when the user closes the window, not when code or shutdown closes it.
    ''' </summary>
    Public Event ClosedForm()
    ''' <summary>
    ''' Carries the scene ID of a double-clicked column or of the card under the pointer when the
    ''' context menu command is used.
    ''' </summary>
    Public Event EditScene(ScID As Integer)

    Private LeftCol As Integer = 1               'number of scene (col) at left of view (base 1)
    Private TopRow As Integer = 1               'number of viewpoint (row) at top of view (base 1)
    Private ColsVisible As Integer
    Private RowsVisible As Integer
    ''' <summary>
    ''' Reentrancy counter: RefreshStoryboard does nothing while it is above zero and
    ''' ClientSizeChanged does nothing while it is non-zero; drawing raises it on entry and lowers
    ''' it on exit, and several menu handlers reset it to 0.
    ''' </summary>
    Private SuppressChange As Integer
    Private CardFont As Font

    Private CardWidth As Integer = 150
    Private CardHeight As Integer = 120

    Private Const ColGap = 14                   'gap between each col
    ''' <summary>
    ''' Negative, so RowHeight is shorter than a card and vertically adjacent rows overlap by 15 px;
    ''' each column holds a single card, so the overlapping cards never share a column.
    ''' </summary>
    Private Const RowGap = -15                  'gap between each row
    Private Const LeftMargin As Integer = 80    'margin for the left edge of the chart
    Private Const TopMargin As Integer = 30     'margin for the top of the chart
    Private Const VPRowHeight As Integer = 5    'pixel height of row for viewpoint names
    ''' <summary>
    ''' Starts from the Medium card size (120 - 15 = 105 and 150 + 14 = 164); ReadCardSize
    ''' recomputes both when the size changes.
    ''' </summary>
    Private RowHeight As Integer = CardHeight + RowGap
    Private ColWidth As Integer = CardWidth + ColGap
    Private colRows As New Collection           'keyed collection of VPIDs displayed in each row (key is rownumber)
    Private colVPIDs As New Collection          'keyed collection of rowindices (key is VPID)
    Private colSceneIDs As New Collection       'keyed collection of scene IDs displayed in each col (key is colnumber)
    Private colColours As New Collection        'colours for each viewpoint (to be split up later if available colours become an issue)


    Private PrinterTopRow As Integer            'number of viewpoint (row) at top of view (base 1)
    Private PrinterLeftCol As Integer           'number of scene (col) at left of view (base 1)
    ''' <summary>
    ''' Page-sized counterparts of ColsVisible and RowsVisible, worked out per page in PrintPage
    ''' from the printable margins.
    ''' </summary>
    Private PrinterColsVisible As Integer
    Private PrinterRowsVisible As Integer
    Private PrinterHeight As Integer
    Private PrinterWidth As Integer

    ''' <summary>
    ''' Holds project updates from cProject_DidSomething until ProcessQueue replays and clears them.
    ''' </summary>
    Private colUpdateQ As New clsCollection(Of ProjectUpdate)
    ''' <summary>
    ''' Half-transparent grey, used both as the card shadow and to shade over a card's old place
    ''' while it is being dragged.
    ''' </summary>
    Private ShadowBrush As New SolidBrush(Color.FromArgb(128, 200, 200, 200))
    Private cProject As clsProject
    ''' <summary>
    ''' Scratch rectangles reused by DrawCard, the chapter header and the drag shading; each user
    ''' sets X and Y, and DrawCard also resets the size.
    ''' </summary>
    Private RectCard As New Rectangle(0, 0, CardWidth, CardHeight)
    Private RectFrame As New Rectangle(0, 0, CardWidth, CardHeight)

    ''' <summary>
    ''' Stored in settings as its integer value under "CardSize"; ReadCardSize turns it into pixel
    ''' sizes.
    ''' </summary>
    Enum eSizes
        Tiny = -1
        Small = 0
        Medium = 1
        Large = 2
    End Enum

    Private CardSize As eSizes = eSizes.Medium
    ''' <summary>
    ''' Starts as ShowAllChar (the enum's zero value), so every character gets a row until the View
    ''' menu changes it.
    ''' </summary>
    Private ShowWhat As eShowWhat

    ''' <summary>
    ''' Subscribes to project notifications before the form's controls exist; the handler only
    ''' queues or hides, so no control is touched at that point.
    ''' </summary>
    Sub New(ProjectClass As clsProject)

        cProject = ProjectClass
        AddHandler cProject.DidSomething, AddressOf cProject_DidSomething
        InitializeComponent()

        Try
            EnableEditingToolStripMenuItem.Checked = cProject.EnableStoryboardEdits
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: ReadCardSize must set ColWidth and RowHeight before the visible counts are
    ''' worked out, and SetupScrollbars needs both the counts and the filled collections.
    ''' </summary>
    Private Sub Setup()

        ReadCardSize()
        SetupFont()

        SetupColours()
        FillVPIDs()
        FillSceneIDs()

        Try
            ' CInt rounds, so a partly visible column or row is counted: a 870 px wide box at
            ' Medium gives (870 - 80) / 164 = 4.82, which becomes 5, and the fifth column is
            ' clipped by the bitmap edge.
            ColsVisible = CInt((picStoryBoard.Width - LeftMargin) / ColWidth)
            RowsVisible = CInt((picStoryBoard.Height - TopMargin) / RowHeight)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        SetupScrollbars()
    End Sub

    'draws a storyboard image on the picture box
    Private Sub DrawStoryboardOnScreen()

        Dim B As Bitmap
        Dim G As Graphics

        'don't draw if we have no window (eg minimised)
        If Me.WindowState = FormWindowState.Minimized Then
            Exit Sub
        End If

        ' Keeps resize and refresh handlers from re-entering while the image is being replaced.
        SuppressChange += 1

        Try
            'set up a bitmap to draw on
            B = New Bitmap(picStoryBoard.ClientSize.Width, picStoryBoard.ClientSize.Height)
            ' The bitmap matches the client area exactly, so anything drawn past the visible rows
            ' or columns is simply cut off.
            G = Graphics.FromImage(B)
            G.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
            G.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit

            ' Pulls the view back to the first row or column when the collections have shrunk
            ' below the current scroll position.
            If TopRow > colRows.Count Then
                TopRow = 1
            End If

            If LeftCol > colSceneIDs.Count Then
                LeftCol = 1
            End If

            DrawStoryboard(B, G, RowsVisible, ColsVisible, TopRow, LeftCol, CardSize)
            ' The old image is disposed only after the new one is assigned, so the picture box
            ' never points at a disposed image.
            Dim OldImage As Image = picStoryBoard.Image
            picStoryBoard.Image = B
            If OldImage IsNot Nothing Then OldImage.Dispose()
            G.Dispose()
            cDelay.DoEvents()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        SuppressChange -= 1
    End Sub

    'draws a storyboard of RowsVisible rows by ColsVisible cols in image B, starting at row TopRow and col LeftCol
    Private Sub DrawStoryboard(B As Bitmap, G As Graphics, RowsVisible As Integer, ColsVisible As Integer, TopRow As Integer, LeftCol As Integer, CardSize As eSizes)

        ' Also used for printing, so it takes the view window as parameters; TopRow and LeftCol
        ' here are the parameters, not the fields.
        SuppressChange += 1

        Try
            G.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
            G.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
        Catch ex As Exception

        End Try

        Dim Row As Integer
        Dim Col As Integer
        Dim SceneIndex As Integer
        ' A 5 px high band the full width of the bitmap, filled in each row's colour behind the
        ' cards.
        Dim RectVPFrame As New Rectangle(0, 0, B.Width, VPRowHeight)
        Dim Brush As SolidBrush
        Dim VPID As Integer
        Dim VPName As String
        Dim X As Single
        Dim Y As Single
        Dim FrameNumber As Integer = 0
        Dim LastChID As Integer = 0
        Dim hgt As Integer = 0

        Try
            For Row = 1 To RowsVisible
                ' Despite its name this is the absolute row number, used as a positional index
                ' into colColours and colVPIDs.
                SceneIndex = Row + TopRow - 1
                If SceneIndex > colRows.Count Then Exit For
                ' Row N takes colour N, so colours follow the row position, not the character.
                Brush = New SolidBrush(colColours.Item(SceneIndex))

                RectVPFrame.X = LeftMargin
                ' Medium row 1 gives 105 - 52.5 + 30 - 10 = 72.5, stored as an integer; row 1
                ' cards span Y 15 to 135, so the band crosses the middle of the cards and shows in
                ' the gaps between them.
                RectVPFrame.Y = Row * RowHeight - RowHeight / 2 + TopMargin - 10

                G.FillRectangle(Brush, RectVPFrame)

                ' Integer argument means a positional lookup; row 1 holds 0, which is drawn as
                ' "NONE".
                VPID = colVPIDs.Item(SceneIndex)
                If VPID = 0 Then
                    VPName = "NONE"
                Else
                    VPName = cProject.CharByID(VPID).Title
                End If
                X = 2
                ' The name sits in the left margin at X = 2, vertically centred on the same line
                ' as the band and lifted 9 px.
                Y = CInt(Row * RowHeight - RowHeight / 2 + TopMargin - CardFont.Height / 2) - 9
                G.DrawString(VPName, CardFont, Brush, X, Y)
                Brush.Dispose()
            Next Row

            Dim Pen As New Pen(SystemColors.WindowText)
            Pen.DashStyle = Drawing2D.DashStyle.Dash            'to draw line between chapters

            For Col = 1 To ColsVisible
                ' Absolute column number, indexing the scene list built by FillSceneIDs.
                SceneIndex = LeftCol + Col - 1

                If colSceneIDs.Count >= SceneIndex Then
                    Dim TempSc As clsScene = cProject.SceneByID(colSceneIDs.Item(SceneIndex))
                    ' Columns are in chapter order, so a new chapter ID marks the first scene of
                    ' that chapter in the view; the first visible column always counts as a change
                    ' because LastChID starts at 0.
                    If TempSc.BelongsToChID <> LastChID Then
                        'draw the rectangle containing the chapter name
                        FrameNumber += 1
                        LastChID = TempSc.BelongsToChID
                        Dim Chapter As clsChapter = cProject.ChapterByID(LastChID)
                        Dim ChapterName As String = Chapter.Title
                        If ChapterName.Length > 20 Then
                            ChapterName = ChapterName.Substring(0, 20)
                        End If

                        ' Chapter titles are drawn only when the view starts at the top row, so
                        ' when scrolled down or on later printed bands only the dashed dividers
                        ' appear.
                        If TopRow = 1 Then 'they are not displaying all their own scenes, so just draw that a scene is displayed
                            Dim wth As Integer = CInt(G.MeasureString(ChapterName, CardFont).Width + 4) 'width of text in pixels
                            hgt = CInt(G.MeasureString(ChapterName, CardFont).Height + 4) 'height of text in pixels

                            ' The label is centred on the column's left edge: for column 1 a 40 px
                            ' wide label starts at 80 - 20 = 60, while the card itself starts at
                            ' 94.
                            X = (Col - 1) * ColWidth + LeftMargin - wth / 2
                            RectFrame.X = X
                            RectFrame.Y = 2
                            RectFrame.Width = wth + 2
                            RectFrame.Height = hgt

                            If Chapter.Type = ChapterOrSceneType.Notes Then
                                G.DrawRectangle(New Pen(cTheme.Colour(ColourNames.Notes), Pens.Black.Width), RectFrame)
                            ElseIf Chapter.Type = ChapterOrSceneType.ToDo Then
                                G.DrawRectangle(New Pen(cTheme.Colour(ColourNames.Todo), Pens.Black.Width), RectFrame)
                            Else
                                If Chapter.Unused Then
                                    G.DrawRectangle(Pens.LightGray, RectFrame)
                                Else
                                    G.DrawRectangle(Pens.Black, RectFrame)
                                End If
                            End If

                            G.DrawString(ChapterName, CardFont, SystemBrushes.WindowText, X + 4, 4)
                        End If
                        ' Half the 14 px gap left of the card: column 1 gives 0 + 14 + 80 - 7 =
                        ' 87; with the header shown the line starts just below it (hgt + 2).
                        X = (Col - 1) * ColWidth + ColGap + LeftMargin - 7
                        'draw the dashed line at the left edge of the card (even if we're not showing all scenes for this character)
                        If TopRow = 1 Then
                            G.DrawLine(Pen, X, hgt + 2, X, B.Height)
                        Else
                            G.DrawLine(Pen, X, 0, X, B.Height)
                        End If
                    End If
                    ' Every viewpoint ID on a scene must have a key in colRows, otherwise Item
                    ' throws and the Catch below ends drawing for the remaining columns.
                    If TempSc.ViewPointID > 0 Then
                        Row = colRows.Item(CStr(TempSc.ViewPointID)) - TopRow + 1
                    Else
                        ' Scenes without a viewpoint are drawn in absolute row 1.
                        Row = 1 - TopRow + 1
                    End If

                    ' Medium column 1, row 1 lands at X 94, Y 0 - 15 + 30 = 15; row 2 at Y 120.
                    ' Cards whose row is above or below the view fall outside the bitmap and are
                    ' clipped.
                    X = (Col - 1) * ColWidth + ColGap + LeftMargin
                    Y = (Row - 1) * RowHeight + RowGap + TopMargin
                    DrawCard(G, X, Y, TempSc)
                End If
            Next Col
            Pen.Dispose()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        SuppressChange -= 1
    End Sub

    'draws the scene card at X,Y
    Private Sub DrawCard(G As Graphics, X As Integer, Y As Integer, Scene As clsScene)

        ' Draws the shadow 4 px down and right first, then the card face and outline over it, so a
        ' drawing bitmap needs CardWidth + 4 by CardHeight + 4 to hold the whole card.
        Try
            'draw the shadow
            RectCard.X = X + 4
            RectCard.Y = Y + 4
            RectCard.Width = CardWidth
            RectCard.Height = CardHeight
            G.FillRectangle(ShadowBrush, RectCard)

            'draw the main rectangle
            RectCard.X = X
            RectCard.Y = Y
            RectCard.Width = CardWidth
            RectCard.Height = CardHeight
            G.FillRectangle(Brushes.LightYellow, RectCard)

            'draw the outline
            RectFrame.X = X
            RectFrame.Y = Y
            RectFrame.Width = CardWidth
            RectFrame.Height = CardHeight
            Dim pen As Pen
            If Scene.Type = ChapterOrSceneType.Notes Then
                pen = New Pen(cTheme.Colour(ColourNames.Notes), Pens.Black.Width + 1)
            ElseIf Scene.Type = ChapterOrSceneType.ToDo Then
                pen = New Pen(cTheme.Colour(ColourNames.Todo), Pens.Black.Width + 1)
            ElseIf Scene.Unused Then
                pen = New Pen(cTheme.Colour(ColourNames.Unused), Pens.Black.Width + 1)
            Else
                ' A shared stock pen, which is why only the pens created above are disposed at the
                ' end.
                pen = Pens.Black
            End If
            G.DrawRectangle(pen, RectFrame)
            'draw the title on a new bitmap
            Dim XPad As Integer = 2
            Dim YPad As Integer = 2
            Dim VPID As Integer = Scene.ViewPointID
            Dim Title As String = Scene.Title

            ' The title is rendered on its own bitmap 2 px smaller than the card and placed 1 px
            ' inside, so long titles are clipped inside the outline instead of spilling over
            ' neighbouring cards.
            Dim BmpHgt As Integer = CardHeight - 2
            Dim BmpWth As Integer = CardWidth - 2
            Dim Bmp = New Bitmap(BmpWth, BmpHgt)
            Dim GX As Graphics = Graphics.FromImage(Bmp)
            GX.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
            GX.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            Dim MaxHgt As Integer = GX.MeasureString(Title, CardFont).Height
            Dim MaxLines As Integer = BmpHgt / CardFont.Height
            Dim XYF As New RectangleF(XPad, YPad, BmpWth, BmpHgt)
            ' LineLimit shows only lines that fit completely; a partial last line is dropped.
            Dim SF As New StringFormat(StringFormatFlags.LineLimit Or StringFormatFlags.MeasureTrailingSpaces)
            Dim LinesFilled As Integer
            Dim CharsFit As Integer
            GX.MeasureString(Title, CardFont, New SizeF(BmpWth, BmpHgt), SF, CharsFit, LinesFilled)
            If Scene.Unused Then
                GX.DrawString(Title, CardFont, Brushes.LightGray, XYF, SF)
            Else
                GX.DrawString(Title, CardFont, Brushes.Black, XYF, SF)
            End If

            ' Placed at X + 1, Y + 1 so the 1 px outline stays visible around the text bitmap.
            G.DrawImage(Bmp, X + 1, Y + 1)

            GX.Dispose()
            Bmp.Dispose()
            SF.Dispose()
            ' Pens.Black is left alone because it belongs to the framework's shared set.
            If pen IsNot Pens.Black Then pen.Dispose()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub frmStoryBoard_ClientSizeChanged(sender As Object, e As EventArgs) Handles Me.ClientSizeChanged
        ' Any non-zero count, including a negative one, blocks the resize refresh.
        If SuppressChange <> 0 Then Exit Sub
        RefreshStoryboard()
    End Sub

    Private Sub frmStoryBoard_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Other close reasons skip the event, so the owner is not told when it closes the form
        ' itself.
        If e.CloseReason = CloseReason.UserClosing Then
            RaiseEvent ClosedForm()
        End If
    End Sub

    Private Sub cProject_DidSomething(Update As IProjectUpdate)
        ' ToWhat of -1 is a project-level update; only Closed is acted on, other project-level
        ' updates are dropped, and everything else is queued.
        If Update.ToWhat = -1 Then
            If Update.DidWhat = eDidWhat.Closed Then
                DeleteHandlers()
                SaveFormSettings()
                Me.Hide()
                Exit Sub
            End If
        Else
            'otherwise add to q
            colUpdateQ.Add(Update, "", Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Each queued update that maps to a handler triggers its own full RefreshStoryboard, so five
    ''' queued saves mean five rebuilds; record types not listed are skipped.
    ''' </summary>
    Public Sub ProcessQueue()
        For Each Update As ProjectUpdate In colUpdateQ
            Select Case Update.ToWhat
                Case eRecord.Chapter
                    ChapterEvent(Update)
                Case eRecord.Character
                    CharacterEvent(Update)
                Case eRecord.Scene
                    SceneEvent(Update)
            End Select
        Next
        ' Cleared after the loop, not during it, so the enumeration is not disturbed.
        colUpdateQ.Clear()
    End Sub

    ''' <summary>
    ''' Only save/rename and add/insert cause a redraw; other actions on a chapter are ignored here.
    ''' </summary>
    Private Sub ChapterEvent(Update As IProjectUpdate)
        Select Case Update.DidWhat
            Case eDidWhat.Saved, eDidWhat.Renamed
                SavedChapter(Update.ID)
            Case eDidWhat.Added, eDidWhat.Inserted
                AddedNewChapter(Update.ID)
        End Select
    End Sub

    Private Sub SceneEvent(Update As IProjectUpdate)
        Select Case Update.DidWhat
            Case eDidWhat.Saved, eDidWhat.Renamed
                SavedScene(Update.ID)
            Case eDidWhat.Added, eDidWhat.Inserted
                AddedNewScene(Update.ID)
        End Select
    End Sub

    ''' <summary>
    ''' Characters redraw on Saved, Added and Inserted only; Renamed is not listed for characters.
    ''' </summary>
    Private Sub CharacterEvent(Update As IProjectUpdate)
        Select Case Update.DidWhat
            Case eDidWhat.Saved
                SavedChar(Update.ID)
            Case eDidWhat.Added, eDidWhat.Inserted
                UpdatedChar(Update.ID)
        End Select
    End Sub

    ''' <summary>
    ''' Called from both the Closed notification and FormClosing; the Try keeps a second removal
    ''' from surfacing.
    ''' </summary>
    Private Sub DeleteHandlers()
        Try
            RemoveHandler cProject.DidSomething, AddressOf cProject_DidSomething
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmStoryBoard_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        DeleteHandlers()
        SaveFormSettings()
    End Sub

    Private Sub SaveFormSettings()
        ' Window placement and card size are stored together so the next Load restores both.
        cSettingsW.StoreWindowSettings("StoryBoard5", Me)
        cSettings.sSet("CardSize", CardSize)
    End Sub

    Private Sub frmStoryBoard_Load(sender As Object, e As EventArgs) Handles Me.Load
        cSettingsW.ReadWindowSettings("StoryBoard5", Me, True)
        ' Defaults to 1, which is eSizes.Medium.
        CardSize = cSettings.sGet("CardSize", 1)
        TopRow = 1
        LeftCol = 1
        RefreshStoryboard()
        cFormFont.SetFormFont(Me, cUIFont.UIFont)
    End Sub

    'fills a collection of RowIDs, where key= VPID
    Private Sub FillVPIDs()
        ' Row 1 is always the no-viewpoint row; each shown character gets the next row. With
        ' characters 7 and 12 shown, colRows holds 0 (unkeyed), "7"→2, "12"→3 and colVPIDs holds
        ' 0, "2"→7, "3"→12.
        Dim ID As Integer = 0

        Try
            colRows.Clear()
            colVPIDs.Clear()
            ID += 1
            ' Added without a key, so it is reachable only by position 1, matching the rule that
            ' scenes without a viewpoint go to row 1.
            colRows.Add(0)
            colVPIDs.Add(0)

            For Each ch As clsCharacter In cProject.Chars
                Dim show As Boolean = False
                Select Case ShowWhat
                    Case eShowWhat.ShowAllChar
                        show = True
                    Case eShowWhat.ShowVPOnly
                        ' In viewpoint-only mode a character gets a row only if
                        ' IsViewpointSomewhere reports it as a viewpoint somewhere in the project.
                        If IsViewpointSomewhere(cProject, ch.ID) Then
                            show = True
                        End If
                End Select

                If show Then
                    ID += 1
                    ' Characters are visited in project order, so row order follows the order of
                    ' cProject.Chars.
                    colRows.Add(ID, CStr(ch.ID))
                    colVPIDs.Add(ch.ID, CStr(ID))
                End If
            Next

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    'fill a collection with all the sceneIDs
    Private Sub FillSceneIDs()
        Dim ID As Integer

        ' Columns run through chapters in project order and, within each chapter, through its
        ' scenes by index, so column order matches manuscript order.
        colSceneIDs.Clear()

        Try
            For Each Chapter As clsChapter In cProject.Chapters

                Dim cnt As Integer = Chapter.SceneCount

                For Index = 1 To cnt
                    ID = Chapter.SceneIDByIndex(Index)
                    ' Keyed by the scene ID, so a repeated ID makes Add throw; the Catch logs it
                    ' and the remaining scenes get no column.
                    colSceneIDs.Add(ID, CStr(ID))
                Next
            Next

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Sub RefreshStoryboard()
        ' Skips silently while another draw or refresh is underway; the count is raised around
        ' Setup and drawing so resize events triggered during the rebuild don't start another one.
        If SuppressChange > 0 Then Exit Sub
        Try
            SuppressChange += 1
            Setup()
            DrawStoryboardOnScreen()
            SuppressChange -= 1
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    'setup the scrollbars
    Private Sub SetupScrollbars()

        ' A minimised form has no useful client size, so the scrollbars keep their old settings.
        If Me.WindowState = FormWindowState.Minimized Then Exit Sub

        Try
            VScrollBar1.Minimum = 1
            HScrollBar1.Minimum = 1


            Dim Max As Integer = colRows.Count
            If Max < 0 Then Max = 0
            VScrollBar1.Maximum = Max
            If Max = 0 Then
                VScrollBar1.SmallChange = 0
                VScrollBar1.LargeChange = 0
            Else
                VScrollBar1.SmallChange = 1
                ' One less than the visible count so paging keeps one row or column in view;
                ' WinForms limits the top value to Maximum - LargeChange + 1, so with 20 scenes
                ' and 5 columns LeftCol can reach 17, showing scenes 17 to 20 and one empty
                ' column.
                VScrollBar1.LargeChange = RowsVisible - 1
            End If

            Max = colSceneIDs.Count
            If Max < 0 Then Max = 0
            HScrollBar1.Maximum = Max
            If Max = 0 Then
                HScrollBar1.SmallChange = 0
                HScrollBar1.LargeChange = 0
            Else
                HScrollBar1.SmallChange = 1
                HScrollBar1.LargeChange = ColsVisible - 1
            End If

            ' Scrolling is disabled when everything fits, though a count equal to the visible
            ' count still leaves it enabled.
            If colRows.Count < RowsVisible Then
                VScrollBar1.Enabled = False
            Else
                VScrollBar1.Enabled = True
            End If

            If colSceneIDs.Count < ColsVisible Then
                HScrollBar1.Enabled = False
            Else
                HScrollBar1.Enabled = True
            End If

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    'adds generic colours to the colColours collection
    Private Sub SetupColours()

        colColours.Clear()

        Try
            ' Adds the 11 colours in blocks until there are more colours than characters; rows are
            ' characters plus one, so each row has a colour. With 15 characters two passes give 22
            ' colours, and row 12 repeats row 1's blue.
            For x As Integer = 0 To cProject.CharCount
                colColours.Add(modColours.BlueInk)
                colColours.Add(modColours.DarkRedInk)
                colColours.Add(modColours.PurpleInk)
                colColours.Add(modColours.DarkGreenInk)
                colColours.Add(modColours.OrangeInk)
                colColours.Add(modColours.PinkInk)
                colColours.Add(modColours.GreenInk)
                colColours.Add(modColours.BrownInk)
                colColours.Add(modColours.YellowInk)
                colColours.Add(modColours.LightBlueInk)
                colColours.Add(modColours.RedInk)
                If colColours.Count > cProject.CharCount Then Exit For
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub
    'updates the chart when scrolled
    Private Sub HScrollBar1_Scroll(sender As Object, e As ScrollEventArgs) Handles HScrollBar1.Scroll
        ' Scrolling only moves the window and redraws; it does not rebuild the collections as
        ' RefreshStoryboard does.
        LeftCol = e.NewValue
        DrawStoryboardOnScreen()
    End Sub
    Private Sub VScrollBar1_Scroll(sender As Object, e As ScrollEventArgs) Handles VScrollBar1.Scroll
        TopRow = e.NewValue
        DrawStoryboardOnScreen()
    End Sub
    Private Sub picStoryBoard_Click(sender As Object, e As EventArgs) Handles picStoryBoard.Click
    End Sub

    Private Sub picStoryBoard_DoubleClick(sender As Object, e As EventArgs) Handles picStoryBoard.DoubleClick
        Try
            ' Uses the column found by the last mouse move or press and ignores the row, so
            ' double-clicking anywhere in a column opens that column's scene.
            Dim SceneIndex As Integer = LeftCol + MouseCol - 1
            If SceneIndex <= 0 Or SceneIndex > colSceneIDs.Count Then
                Exit Sub
            End If

            RaiseEvent EditScene(colSceneIDs.Item(SceneIndex))
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    Private Sub picStoryBoard_MouseClick(sender As Object, e As MouseEventArgs) Handles picStoryBoard.MouseClick
    End Sub
    Private Sub picStoryBoard_MouseDown(sender As Object, e As MouseEventArgs) Handles picStoryBoard.MouseDown

        ' Dragging is allowed only while the project flag is set; the Enable Editing menu item
        ' writes that flag.
        If Not cProject.EnableStoryboardEdits Then
            Exit Sub
        End If

        If e.Button = MouseButtons.Left AndAlso Not DraggingCard Then
            Try
                ' Results go into the MouseCol and MouseRow fields, which MouseUp, the context
                ' menu and the double-click handler read later.
                XYToColRow(e.X, e.Y, MouseCol, MouseRow)
                'do we have a card here?
                DraggingID = SceneIDInRowAndCol()
                ' A hit starts the drag: the card is drawn into a bitmap with room for its shadow,
                ' the bitmap becomes the pointer, and the card's place on screen is shaded over.
                If DraggingID > 0 Then
                    'we have a card, so create a drag cursor from the card there
                    DraggingCard = True
                    'draw (and show) the cursor card
                    Dim B As New Bitmap(CardWidth + 4, CardHeight + 4)
                    Dim G = Graphics.FromImage(B)
                    'draw the card to the bitmap
                    DrawCard(G, 0, 0, cProject.SceneByID(DraggingID))
                    'create the cursor
                    DragIcon = B.GetHicon
                    ' GetHicon creates an unmanaged icon handle that the Cursor does not free, so
                    ' DragIcon keeps it for MouseUp to release.
                    DragCursor = New Cursor(DragIcon)
                    'apply the cursor to the picturebox
                    picStoryBoard.Cursor = DragCursor
                    'erase the card on the storyboard
                    G.Dispose()
                    B.Dispose()
                    ' Draws straight onto the displayed image instead of redrawing the whole
                    ' board, so only the lifted card's spot changes.
                    Dim Img As Image = picStoryBoard.Image
                    G = Graphics.FromImage(Img)
                    'erase the card behind
                    Dim X = (MouseCol - 1) * ColWidth + ColGap + LeftMargin
                    Dim Y = (MouseRow - 1) * RowHeight + TopMargin + RowGap
                    RectCard.X = X
                    RectCard.Y = Y
                    ' Uses the same position formula as DrawStoryboard, so the shading covers the
                    ' card exactly; RectCard's size was just reset by DrawCard.
                    G.FillRectangle(ShadowBrush, RectCard)
                    picStoryBoard.Image = Img
                    G.Dispose()

                End If
            Catch ex As Exception
                cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try
        End If
    End Sub

    Private Sub picStoryBoard_MouseMove(sender As Object, e As MouseEventArgs) Handles picStoryBoard.MouseMove
        ' Runs on every move, during a drag too, so MouseUp sees the column and row under the
        ' pointer at release.
        XYToColRow(e.X, e.Y, MouseCol, MouseRow)

        'see what we've pointed at
        If Not DraggingCard Then

            ' Status details appear only when the pointer is on a card's own row; in the rest of a
            ' column nothing is shown.
            Dim ID As Integer = SceneIDInRowAndCol()
            Try
                'if we're pointing at a card, update the status info
                If ID > 0 Then
                    Dim Sc As clsScene = cProject.SceneByID(ID)

                    tssChar.Text = cLang.GetTranslation("Characters", ": " & CharacterList(cProject, ID, ", "))
                    tssLocations.Text = cLang.GetTranslation("Locations", ": " & LocationList(cProject, ID, ", "))
                    tssItems.Text = cLang.GetTranslation("Items", ": " & ItemList(cProject, ID, ", "))
                    tssWordCount.Text = cLang.GetTranslation("Words", ": " & CStr(Sc.Wordcount))
                    tssStatus.Text = cLang.GetTranslation(StatusNames(Sc.Status))
                Else
                    ' Only the character label is cleared; locations, items, words and status keep
                    ' the last card's text.
                    tssChar.Text = ""
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Outputs are ByRef; callers pass the MouseCol and MouseRow fields so the position is kept
    ''' between events.
    ''' </summary>
    Private Sub XYToColRow(X As Single, Y As Single, ByRef Col As Integer, ByRef Row As Integer)

        Try
            ' Columns are counted from the first card's left edge, past LeftMargin and ColGap.
            ' Rows round to the nearest cell; CInt uses banker's rounding at .5. With Medium cards
            ' (ColWidth 164, RowHeight 105), X 100 gives Floor(6 / 164) + 1 = 1, and Y 150 gives
            ' CInt((150 + 52.5 - 30) / 105) = CInt(1.64) = 2.
            Col = CInt(Math.Floor((X - LeftMargin - ColGap) / ColWidth)) + 1
            ' Results are relative to the view: add LeftCol - 1 or TopRow - 1 to get the absolute
            ' column or row.
            Row = CInt(((Y + RowHeight / 2 - TopMargin) / RowHeight))

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Each of these handlers ignores the ID and rebuilds the whole storyboard.
    ''' </summary>
    Private Sub SavedChapter(ID As Integer)
        RefreshStoryboard()
    End Sub
    Private Sub SavedChar(ID As Integer)
        RefreshStoryboard()
    End Sub
    Private Sub SavedScene(ID As Integer)
        RefreshStoryboard()
    End Sub
    Private Sub UpdatedChar(ID As Integer)
        RefreshStoryboard()
    End Sub
    Private Sub AddedNewScene(ID As Integer)
        RefreshStoryboard()
    End Sub
    Private Sub AddedNewChapter(ID As Integer)
        RefreshStoryboard()
    End Sub
    ''' <summary>
    ''' View-relative column and row under the pointer, both base 1 and set by XYToColRow.
    ''' </summary>
    Private MouseCol As Integer
    Private MouseRow As Integer
    ''' <summary>
    ''' True from a press on a card until the button is released; DraggingID is the scene being
    ''' dragged.
    ''' </summary>
    Private DraggingCard As Boolean
    Private DraggingID As Integer
    Private DragCursor As Cursor
    ''' <summary>
    ''' Zero when no drag cursor is live; MouseUp destroys the handle and sets it back to zero.
    ''' </summary>
    Private DragIcon As IntPtr = IntPtr.Zero
    ''' <summary>
    ''' Windows API call that frees the icon handle made by GetHicon.
    ''' </summary>
    Private Declare Function DestroyIcon Lib "user32.dll" (hIcon As IntPtr) As Boolean
    'if we're currently displaying a card at this col and row then return the sceneID
    Private Function SceneIDInRowAndCol() As Integer
        ' Both indexes are turned from view-relative into absolute before lookup, and -1 means no
        ' card: either the column is out of range or the column's scene belongs to another row.
        Dim SceneIndex As Integer = LeftCol + MouseCol - 1
        Dim RowIndex As Integer = TopRow + MouseRow - 1
        If SceneIndex <= 0 Or SceneIndex > colSceneIDs.Count Then
            Return -1
        End If
        Dim rw As Integer
        Dim Sc As clsScene = cProject.SceneByID(colSceneIDs.Item(SceneIndex))
        ' Same row rule as DrawStoryboard: the viewpoint's row from colRows, or row 1 with no
        ' viewpoint.
        If Sc.ViewPointID > 0 Then
            rw = colRows.Item(CStr(Sc.ViewPointID))
        Else
            rw = 1
        End If
        If RowIndex <> rw Then
            Return -1
        End If
        Return colSceneIDs.Item(SceneIndex)
    End Function
    'return the scene ID in this col, regardless of row
    Private Function SceneIDInThisCol() As Integer
        ' Column-only lookup used as the drop target, since a card may be dropped on any row of a
        ' column.
        Dim SceneIndex As Integer = LeftCol + MouseCol - 1
        If SceneIndex <= 0 Or SceneIndex > colSceneIDs.Count Then
            Return -1
        End If
        Return colSceneIDs.Item(SceneIndex)
    End Function

    Private Sub picStoryBoard_MouseUp(sender As Object, e As MouseEventArgs) Handles picStoryBoard.MouseUp

        Try
            ' The cursor and icon handle are released first so they are freed even when the drop
            ' is rejected below.
            If DraggingCard Then
                DraggingCard = False
                'redraw the cursor as a default cursor
                picStoryBoard.Cursor = Cursors.Default
                If DragCursor IsNot Nothing Then
                    DragCursor.Dispose()
                    DragCursor = Nothing
                End If
                If DragIcon <> IntPtr.Zero Then
                    If LibLorbeto.Compat.App.IsWindows() Then DestroyIcon(DragIcon)
                    DragIcon = IntPtr.Zero
                End If

                ' Absolute row and column of the release point, taken from the last MouseMove.
                Dim DragRowIndex As Integer = (MouseRow + TopRow - 1)
                Dim DragColIndex As Integer = (MouseCol + LeftCol - 1)

                ' A release outside the grid cancels the move; the refresh redraws the card that
                ' was shaded over when the drag began.
                If DragRowIndex < 1 Or DragRowIndex > colRows.Count Then
                    RefreshStoryboard()
                    Exit Sub
                End If

                If DragColIndex < 1 Or DragColIndex > colSceneIDs.Count Then
                    RefreshStoryboard()
                    Exit Sub
                End If

                ' Cannot be -1 here because the column was range-checked above.
                Dim DropID As Integer = SceneIDInThisCol()

                Dim SourceScene As clsScene = cProject.SceneByID(DraggingID)

                ' Row N's character is colVPIDs by position, so dropping on row 1 sets the
                ' viewpoint to 0, meaning none.
                If SourceScene.ViewPointID <> CInt(colVPIDs(DragRowIndex)) Then
                    SourceScene.SetViewpointByID(colVPIDs(DragRowIndex))
                End If

                ' Dropping in the card's own column only changes the viewpoint; this handler calls
                ' no refresh on that path.
                If DraggingID = DropID Then
                    'just move the card up and down
                    SourceScene.TriggerSaveEvent()
                Else
                    'moving the scene from one chapter to another
                    'find chapterID of drop scene
                    Dim SourceChapterID As Integer = SourceScene.BelongsToChID
                    Dim TargetChapterID = cProject.SceneByID(DropID).BelongsToChID
                    ' The scene is removed and then inserted before DropID: with A, B, C in one
                    ' chapter, dropping A on C gives B, A, C, while dropping A on B leaves the
                    ' order unchanged.
                    Dim TargetSceneIndex = cProject.ChapterByID(TargetChapterID).SceneIndex(DropID)

                    'if DropID exists in chapter, drop card there
                    'if not, discard drag
                    If TargetSceneIndex > 0 Then
                        'remove from original chapter
                        modChapterScenes.RemoveSceneFromChapterSKIPTRASH(cProject, SourceChapterID, DraggingID, False)

                        'insert into new chapter and rememember to update BelongsToChID
                        SourceScene.BelongsToChID = TargetChapterID

                        'and insert in new place
                        modChapterScenes.InsertSceneBeforeID(cProject, TargetChapterID, DraggingID, DropID)
                        If SourceChapterID <> TargetChapterID Then
                            ' Raised around the source chapter's save so any refresh reached
                            ' during it is skipped; only the target chapter's save below can lead
                            ' to a redraw.
                            SuppressChange += 1
                            cProject.ChapterByID(SourceChapterID).TriggerSaveEvent()
                            SuppressChange -= 1
                        End If

                        ' Saved even when source and target are the same chapter, since its scene
                        ' order changed.
                        cProject.ChapterByID(TargetChapterID).TriggerSaveEvent()
                    Else
                        cLog.AddAction("Tried to move scene in storyboard, but scene we dropped on wasn't present in chapter we dropped on. Odd.")
                    End If
                End If

            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub PrintToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrintToolStripMenuItem.Click

        Try
            ' Landscape is set before the dialog opens so it is the default the user sees.
            PrintDialog1.PrinterSettings.DefaultPageSettings.Landscape = True

            If PrintDialog1.ShowDialog = DialogResult.OK Then
                PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
                PrintDocument1.DocumentName = "Storyboard for " & cProject.Title
                PrintDocument1.Print()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub PrintDocument1_BeginPrint(sender As Object, e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        ' Menu items stay disabled from the first page to EndPrint so a second print can't start
        ' midway.
        PrintToolStripMenuItem.Enabled = False
        PageSetupToolStripMenuItem.Enabled = False

        Try
            PrinterTopRow = 1
            PrinterLeftCol = 1
            ' With origin at margins, drawing at 0,0 on the page lands at the top-left margin,
            ' matching the MarginBounds-sized bitmap.
            PrintDocument1.OriginAtMargins = True
            cSubs.BusyMouse()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub PrintDocument1_EndPrint(sender As Object, e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.EndPrint
        Try
            PrintToolStripMenuItem.Enabled = True
            PageSetupToolStripMenuItem.Enabled = True
            cSubs.NormalMouse()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub PrintDocument1_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        'plan of action - draw the WHOLE storyboard to image, and then we'll draw OUR part of it on the page

        Try
            ' MarginBounds is in hundredths of an inch, and integer division keeps only whole cards.
            ' A landscape Letter page with 1-inch margins (900 x 650) at Medium size gives
            ' (900 - 80) \ 164 = 5 columns and (650 - 30) \ 105 = 5 rows.
            PrinterHeight = e.MarginBounds.Height
            PrinterWidth = e.MarginBounds.Width

            'if we can fit ColsVisible cols into image at this zoom factor
            PrinterColsVisible = (PrinterWidth - LeftMargin) \ ColWidth
            PrinterRowsVisible = (PrinterHeight - TopMargin) \ RowHeight

            'set up a bitmap to draw on
            Dim B As New Bitmap(PrinterWidth, PrinterHeight)
            Dim G As Graphics = Graphics.FromImage(B)
            G.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
            G.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias

            ' Draws the page's block of cards; headers appear only on pages whose first row is 1,
            ' because DrawStoryboard draws them only then.
            DrawStoryboard(B, G, PrinterRowsVisible, PrinterColsVisible, PrinterTopRow, PrinterLeftCol, CardSize)

            G.Dispose()
            'draw image on page, then update pointers etc
            e.Graphics.DrawImage(B, 0, 0)
            ' Pages advance across before down: with 23 scenes, 8 rows and 5 by 5 per page,
            ' columns start at 1, 6, 11, 16 and 21, then rows 6 to 8 repeat that, giving 10 pages.
            PrinterLeftCol += PrinterColsVisible
            e.HasMorePages = True 'default to true, unset later if needed

            If PrinterLeftCol > colSceneIDs.Count Then
                'we've reached RHS of image
                PrinterTopRow += PrinterRowsVisible

                If PrinterTopRow > colRows.Count Then
                    'we've reached bottom of image, so stop
                    e.HasMorePages = False
                Else
                    'carry on, but from left hand side again
                    PrinterLeftCol = 1
                End If
            End If

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)

        End Try
    End Sub

    Private Sub PageSetupToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PageSetupToolStripMenuItem.Click

        Try
            If PageSetupDialog1.ShowDialog = DialogResult.OK Then
                ' Carries the page setup choices into the print dialog so the next print uses
                ' them.
                PrintDialog1.PrinterSettings = PageSetupDialog1.PrinterSettings
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub AboutPrintingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutPrintingToolStripMenuItem.Click
        cLang.TransMsgBox("Printing will use a lot of paper, since you'll only get 4-6 scenes across each page. I suggest using 'Print Preview' first.")
    End Sub

    Private Sub PrintPreviewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrintPreviewToolStripMenuItem.Click
        Try
            PrintPreviewDialog1.ShowDialog()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            cLang.TransMsgBox("Print Preview failed. Please ensure you have at least one printer accessible from your computer.@1@@2@", MsgBoxStyle.Exclamation, "", vbCrLf, ex.Message)
        End Try

    End Sub

    Private Sub SelectFontToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SelectFontToolStripMenuItem.Click
        ' Points the font picker at the storyboard's own settings and limits the size to 5 to 26
        ' points.
        PickFont.ChangeVariableName("StoryBoardFontName", "StoryBoardFontSize")
        PickFont.SetMinFont(5)
        PickFont.SetMaxFont(26)

        If PickFont.ShowDialog = DialogResult.OK Then
            'edits were applied
            RefreshStoryboard()
        End If
    End Sub

    Private Sub SetupFont()
        Try
            ' Read again on every refresh, so a font picked in the dialog shows on the next
            ' RefreshStoryboard; defaults are Arial at 7 points.
            Dim FontName As String = cSettings.sGet("StoryBoardFontName", "Arial")
            Dim FontSize As Integer = cSettings.sGet("StoryBoardFontSize", 7)
            CardFont = New Font(FontName, FontSize)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub AllCharactersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AllCharactersToolStripMenuItem.Click
        ' The row set changes, so the view returns to the top before rows are rebuilt.
        ShowWhat = eShowWhat.ShowAllChar
        ScrollToTop()
        RefreshStoryboard()
    End Sub

    Enum eShowWhat
        ShowAllChar
        ShowVPOnly
    End Enum

    Private Sub ViewpointOnlyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewpointOnlyToolStripMenuItem.Click
        ShowWhat = eShowWhat.ShowVPOnly
        ScrollToTop()
        RefreshStoryboard()
    End Sub

    Private Sub UnTickAllShowWhat()
        AllCharactersToolStripMenuItem.Checked = False
        ViewpointOnlyToolStripMenuItem.Checked = False
    End Sub

    Private Sub ViewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewToolStripMenuItem.Click

    End Sub

    Private Sub ViewToolStripMenuItem_DropDownOpening(sender As Object, e As EventArgs) Handles ViewToolStripMenuItem.DropDownOpening
        ' Opening a menu resets the refresh guard, so a count left above zero can't block the
        ' refresh a menu choice triggers.
        SuppressChange = 0
        UnTickAllShowWhat()
        Select Case ShowWhat
            Case eShowWhat.ShowAllChar
                AllCharactersToolStripMenuItem.Checked = True
            Case eShowWhat.ShowVPOnly
                ViewpointOnlyToolStripMenuItem.Checked = True
        End Select
        UpdateCheckboxes()
    End Sub

    Private Sub ScrollToTop()
        TopRow = 1
        ' Setting Value in code doesn't raise Scroll; the count is then set to 0 instead of
        ' decremented, which also clears any earlier count.
        SuppressChange += 1
        VScrollBar1.Value = 1
        SuppressChange = 0
    End Sub

    Private Sub EditSelectedSceneToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditSelectedSceneToolStripMenuItem.Click
        ' Uses the pointer position recorded when the context menu opened, so it edits the card
        ' that was under the pointer.
        Dim ID As Integer = SceneIDInRowAndCol()
        If ID > 0 Then
            RaiseEvent EditScene(ID)
        End If
    End Sub

    Private Sub ctxCards_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ctxCards.Opening
        SuppressChange = 0
        ' The card menu opens only over a card in its own row; elsewhere it is cancelled.
        If SceneIDInRowAndCol() <= 0 Then
            e.Cancel = True
        End If
    End Sub

    Private Sub PrintPreviewDialog1_Load(sender As Object, e As EventArgs) Handles PrintPreviewDialog1.Load

    End Sub

    Private Sub MenuStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles MenuStrip1.ItemClicked

    End Sub

    Private Sub SmallerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SmallerToolStripMenuItem.Click
        ' ReadCardSize, run by the refresh, turns this into pixel sizes and new column and row
        ' spacing.
        CardSize = eSizes.Small
        UpdateCheckboxes()
        RefreshStoryboard()
    End Sub

    Private Sub NormalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NormalToolStripMenuItem.Click
        CardSize = eSizes.Medium
        UpdateCheckboxes()
        RefreshStoryboard()
    End Sub

    Private Sub LargerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LargerToolStripMenuItem.Click
        CardSize = eSizes.Large
        UpdateCheckboxes()
        RefreshStoryboard()
    End Sub

    ''' <summary>
    ''' Clears every size tick and then ticks the one matching CardSize, so exactly one is checked
    ''' for the four sizes.
    ''' </summary>
    Private Sub UpdateCheckboxes()

        TinyToolStripMenuItem.Checked = False
        NormalToolStripMenuItem.Checked = False
        SmallerToolStripMenuItem.Checked = False
        LargerToolStripMenuItem.Checked = False

        Select Case CardSize
            Case eSizes.Tiny
                TinyToolStripMenuItem.Checked = True
            Case eSizes.Small
                SmallerToolStripMenuItem.Checked = True
            Case eSizes.Medium
                NormalToolStripMenuItem.Checked = True
            Case eSizes.Large
                LargerToolStripMenuItem.Checked = True
        End Select


    End Sub

    Private Sub ReadCardSize()

        Try
            ' Pixel sizes per setting; Tiny 50 by 45 gives RowHeight 30 and ColWidth 64, Large 220
            ' by 160 gives 145 and 234.
            Select Case CardSize
                Case eSizes.Tiny
                    CardWidth = 50
                    CardHeight = 45
                Case eSizes.Small
                    CardWidth = 100
                    CardHeight = 90
                Case eSizes.Medium
                    CardWidth = 150
                    CardHeight = 120
                Case eSizes.Large
                    CardWidth = 220
                    CardHeight = 160
            End Select
            ' Recomputed here because the field initialisers only ran once with the Medium sizes.
            RowHeight = CardHeight + RowGap
            ColWidth = CardWidth + ColGap
        Catch ex As Exception

        End Try

    End Sub

    Private Sub StatusStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles StatusStrip1.ItemClicked

    End Sub

    Private Sub EnableEditingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnableEditingToolStripMenuItem.Click
        ' Copies the menu's check state into the project flag that MouseDown reads.
        cProject.EnableStoryboardEdits = EnableEditingToolStripMenuItem.Checked
    End Sub

    Private Sub FileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FileToolStripMenuItem.Click

    End Sub

    Private Sub FileToolStripMenuItem_DropDownOpening(sender As Object, e As EventArgs) Handles FileToolStripMenuItem.DropDownOpening
        ' Same guard reset as the other menus.
        SuppressChange = 0
    End Sub

    Private Sub EditToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditToolStripMenuItem.Click

    End Sub

    Private Sub EditToolStripMenuItem_DropDownOpening(sender As Object, e As EventArgs) Handles EditToolStripMenuItem.DropDownOpening
        SuppressChange = 0
    End Sub

    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click

    End Sub

    Private Sub HelpToolStripMenuItem_DropDownOpening(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.DropDownOpening
        SuppressChange = 0
    End Sub

    Private Sub TinyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TinyToolStripMenuItem.Click
        ' Tiny is only reachable from this menu item, and it is stored as -1 in settings.
        CardSize = eSizes.Tiny
        UpdateCheckboxes()
        RefreshStoryboard()
    End Sub
End Class
