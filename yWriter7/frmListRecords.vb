' Shows the characters, items or locations of one project in the SJL list so the user can add,
' edit, delete, reorder, sort, search, copy, paste and print them. The Showing field holds the
' record type on screen and steers every handler, as well as the key under which column settings
' are stored. Filllist is the single place the list is rebuilt; it runs on open, after any change
' made here, and whenever the project raises DidSomething. List order is written back into each
' record's SortOrder, both when the list is filled and after drag-and-drop. The overloaded
' ShowDialog must be used to open the form, because it sets Showing and fills the list before the
' modal loop starts.
Imports LibLorbeto.Extensions
Imports LibLorbeto.XMLClasses
Imports LibLorbetoControls.CustomControls
Imports LibLorbetoWin.Globals.modGlobals
Imports LibLorbetoWin.modShowError
Imports LibYW7
Imports yWriter7.modVariables

Public Class frmListRecords
    Public Event Print(What As eRecord)

    ''' <summary>
    ''' Helper that turns the project's records of one type into rows of SJL.
    ''' </summary>
    Private cFill As New clsFillList

    ''' <summary>
    ''' Set while the designer initialises controls so that change handlers fired by designer-set
    ''' values do nothing before cProject is assigned.
    ''' </summary>
    Private SuppressChange As Boolean
    ''' <summary>
    ''' Record type currently listed. Appended to "ShowListSJ" it forms the settings key, so each
    ''' record type keeps its own stored column layout.
    ''' </summary>
    Private Showing As eRecord
    ''' <summary>
    ''' While True, Filllist returns at once, which stops the list being rebuilt during a batch of
    ''' deletions.
    ''' </summary>
    Private SuspendRedraw As Boolean
    Private OnlyMajor As Boolean
    Private cProject As clsProject

    Private HighlightedItem As New Drawing.Rectangle(0, 0, 0, 0)

    Public Sub New(ProjectClass As clsProject, RecType As eRecord)
        MyBase.New()
        SuppressChange = True
        ' This call is required by the designer.
        InitializeComponent()
        SuppressChange = False
        ' Add any initialization after the InitializeComponent() call.
        cProject = ProjectClass
        ' Subscribes to the project's DidSomething event so that any project change refreshes this
        ' list; FormClosing removes the subscription.
        AddProjectHandlers()
        ' Only an initial value, because the ShowDialog overload replaces Showing before the list
        ' is filled.
        Showing = RecType
    End Sub

    ''' <summary>
    ''' Opens the form modally for WhichList. AllowSwitching shows or hides the toolbar buttons that
    ''' move between the three record types. The inner Me.ShowDialog() call resolves to the
    ''' parameterless base overload, so this method does not call itself. It returns Abort if setup
    ''' throws.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal AllowSwitching As Boolean, ByVal WhichList As eRecord) As System.Windows.Forms.DialogResult
        Try
            If AllowSwitching Then
                tsbItems.Visible = True
                tsbLocations.Visible = True
                tsbChar.Visible = True
                tsbSep.Visible = True
            Else
                tsbItems.Visible = False
                tsbLocations.Visible = False
                tsbChar.Visible = False
                tsbSep.Visible = False
            End If

            SetupList()
            ' Clears selection and focus left over from any earlier showing, before the list is
            ' refilled.
            SJL.DeselectAllAndDefocus(False)

            Showing = WhichList

            Setup()
            Filllist()

            ShowDialog = Me.ShowDialog()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Return DialogResult.Abort
        End Try
    End Function

    ''' <summary>
    ''' Reacts only to the user's clicks; the constructor suppresses the change the designer makes
    ''' while initialising. Filllist reads the checkbox itself when it passes the major-only filter.
    ''' </summary>
    Private Sub chkOnlyMajor_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkOnlyMajor.CheckStateChanged
        If SuppressChange Then Exit Sub
        If chkOnlyMajor.CheckState = CheckState.Checked Then
            OnlyMajor = True
        Else
            OnlyMajor = False
        End If
        Filllist()
    End Sub


    ''' <summary>
    ''' Creates a blank record first, then opens its editor. If the editor returns True the record
    ''' is kept; otherwise the new record is deleted again, so a cancelled add leaves nothing
    ''' behind. Items and locations are made visible only after they are confirmed.
    ''' </summary>
    Private Sub tsbAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsbAdd.Click
        Dim FilllistF As Boolean = False
        Dim NewCount As Integer

        Select Case Showing
            Case eRecord.Chars
                Try
                    NewCount = cProject.AddNewChar()
                    If EditChar(cProject, NewCount, 0) Then
                        FilllistF = True
                    Else
                        cProject.DeleteCharByID(NewCount)
                    End If
                Catch ex As Exception
                    cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
                End Try

            Case eRecord.Items
                Try
                    NewCount = cProject.AddNewItem(True)
                    If EditItem(cProject, NewCount, 0) Then
                        cProject.ItemByID(NewCount).Invisible = False
                        FilllistF = True
                    Else
                        cProject.DeleteItemByID(NewCount)
                    End If
                Catch ex As Exception
                    cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
                End Try

            Case eRecord.Locations
                Try
                    NewCount = cProject.AddNewLocation(True)
                    If EditLocation(cProject, NewCount, 0) Then
                        cProject.LocationByID(NewCount).Invisible = False
                        FilllistF = True
                    Else
                        cProject.DeleteLocationByID(NewCount)
                    End If
                Catch ex As Exception
                    cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
                End Try
            ' Any other record type cannot be added, so nothing is refreshed.
            Case Else
                Exit Sub
        End Select

        If FilllistF Then Filllist()
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Writes the current order and column layout under the old Showing key before switching, so
    ''' the list being left keeps its state.
    ''' </summary>
    Private Sub tsbChar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsbChar.Click
        If SuppressChange Then Exit Sub

        SaveSortOrder()

        cSettingsW.StoreColumnSettings("ShowListSJ" & Showing, SJL)

        Showing = eRecord.Chars
        Setup()
        Filllist()
    End Sub

    ''' <summary>
    ''' Deletes every selected row of the current type after one confirmation.
    ''' </summary>
    Private Sub tsbDel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsbDel.Click
        Dim DelI As Integer
        Dim StrComplete As String

        Try
            If SJL.SelectedItems.Count() = 0 Then Exit Sub

            ' If any selected character is a viewpoint character, the whole deletion is refused,
            ' including the other selected characters.
            If Showing = eRecord.Chars Then
                'Check that character isn't POV char
                For Each cRow As clsRow In SJL.SelectedItems
                    DelI = cRow.Key
                    If modViewpoints.IsViewpointSomewhere(cProject, DelI) Then
                        cLang.TransMsgBox("You can't delete viewpoint characters. First change the viewpoint character for the scenes in question, then delete the character.")
                        Exit Sub
                    End If
                Next
            End If

            StrComplete = "Are you sure you want to delete all selected " & eTypeString(Showing) & "s?"

            If cLang.TransMsgBox(StrComplete, MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

            ' Suppresses Filllist while the loop runs. If a deletion raises DidSomething,
            ' cProject_Updated calls Filllist, and that call must not rebuild the rows that
            ' SelectedItems is still being enumerated from.
            SuspendRedraw = True

            For Each cRow As clsRow In SJL.SelectedItems
                DelI = cRow.Key
                Select Case Showing
                    Case eRecord.Chars
                        cProject.DeleteCharByID(DelI)
                    Case eRecord.Items
                        cProject.DeleteItemByID(DelI)
                    Case eRecord.Locations
                        cProject.DeleteLocationByID(DelI)
                End Select
            Next

            SuspendRedraw = False
            Filllist()
        Catch ex As Exception
            ' Clears the flag on failure as well; otherwise every later Filllist call would be
            ' skipped.
            SuspendRedraw = False
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the editor for the focused row only, not for the whole selection. The list is not
    ''' refilled here.
    ''' </summary>
    Private Sub tsbEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsbEdit.Click
        Dim EditID As Integer
        Dim Cancelled As Boolean

        Try
            If SJL.FocusedItem Is Nothing Then Exit Sub
            EditID = SJL.FocusedItem.Key

            Select Case Showing
                Case eRecord.Chars
                    Cancelled = EditChar(cProject, EditID, 0)
                Case eRecord.Items
                    Cancelled = EditItem(cProject, EditID, 0)
                Case eRecord.Locations
                    Cancelled = EditLocation(cProject, EditID, 0)
                Case Else
                    cLang.TransMsgBox("Fatal Error: No type specified")
            End Select
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub tsbItems_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsbItems.Click
        If SuppressChange Then Exit Sub

        cSettingsW.StoreColumnSettings("ShowListSJ" & Showing, SJL)

        SaveSortOrder()

        Showing = eRecord.Items
        ' Clears the focused row so that a focus belonging to the old record type is not carried
        ' into the new list.
        SJL.FocusedRow = Nothing
        Setup()
        Filllist()
    End Sub

    Private Sub tsbLoc_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsbLocations.Click
        If SuppressChange Then Exit Sub

        cSettingsW.StoreColumnSettings("ShowListSJ" & Showing, SJL)

        SaveSortOrder()

        Showing = eRecord.Locations
        Setup()
        Filllist()
    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Rebuilds SJL for Showing. It stores the focused row, clears the rows, loads the column
    ''' layout for this type, relabels the headers and fills in the rows. It then restores focus,
    ''' enables Delete and Edit only when there are rows, and writes list positions into SortOrder.
    ''' </summary>
    Private Sub Filllist()
        Try
            If SuspendRedraw Then Exit Sub

            SJL.StoreFocused()
            SJL.ClearRows(False)

            ' Column widths and order come from the settings saved under this type's key, so each
            ' type restores its own layout.
            cSettingsW.ReadColumnSettings("ShowListSJ" & Showing, SJL)

            Select Case Showing
                Case eRecord.Chars
                    chkOnlyMajor.Visible = True
                    ' Only characters use all three columns and the Only Major filter; items and
                    ' locations leave the third header blank and hide the checkbox.
                    SJL.Header.Cells(0).Text = "Short Name"
                    SJL.Header.Cells(1).Text = "Full Name"
                    SJL.Header.Cells(2).Text = "AKA"
                    cFill.FillAll(cProject, eRecord.Chars, SJL, chkOnlyMajor.Checked, True, True)
                Case eRecord.Items
                    chkOnlyMajor.Visible = False
                    SJL.Header.Cells(0).Text = "Item"
                    SJL.Header.Cells(1).Text = "AKA"
                    SJL.Header.Cells(2).Text = ""
                    cFill.FillAll(cProject, eRecord.Items, SJL, False, False, True)
                Case eRecord.Locations
                    chkOnlyMajor.Visible = False
                    SJL.Header.Cells(0).Text = "Location"
                    SJL.Header.Cells(1).Text = "AKA"
                    SJL.Header.Cells(2).Text = ""
                    cFill.FillAll(cProject, eRecord.Locations, SJL, False, False, True)
                ' Reached when Showing was never set to one of the three types, for example when
                ' the form is not opened through the ShowDialog overload.
                Case Else
                    cLang.TransMsgBox("Fatal error: You can't display the fill/pick list without calling showform first.")
                    Exit Sub
            End Select

            SJL.RestoreFocused()

            If SJL.Items.Count() > 0 Then
                tsbDel.Enabled = True
                tsbEdit.Enabled = True
            Else
                tsbDel.Enabled = False
                tsbEdit.Enabled = False
            End If

            'Save
            SaveSortOrder()

            SJL.DrawGrid()
            ' Lets pending window messages run so the redrawn grid appears at once.
            cDelay.DoEvents()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub frmList_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.yWriter7ico
        cFormFont.SetFormFont(Me, cUIFont.UIFont)
        ' Translation is applied only for languages other than English, because the form's
        ' built-in text is English.
        If Not cLang.CurrentLanguage = "English" Then
            Me.Text = cLang.GetTranslation(Text)
            cLang.TranslateForm(Me)
        End If
        cTheme.SetTheme(Me)
        Try
            ' Window position is stored under one key, "ItemList", for all three record types,
            ' unlike the column layout, which is stored per type.
            cSettingsW.ReadWindowSettings("ItemList", Me, True)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub SetupList()
        Try
            SJL.IconResource = My.Resources.ResourceManager
            SJL.SetHeader("", "", "")
            SJL.AllowMultiSelect = True
            ' Drop is enabled here because rows are reordered by dragging them within this list.
            SJL.AllowDrop = True
            SJL.Font = cUIFont.UIFont
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' Order and window settings are saved only when the user closes the window; the project event
    ''' handler is removed for every close reason.
    ''' </summary>
    Private Sub frmList_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If eventArgs.CloseReason = CloseReason.UserClosing Then
            SaveSortOrder()
            SaveFormSettings()
        End If

        RemoveProjectHandlers()
    End Sub

    Private Sub Setup()
        Try
            Me.Text = "All " & eTypeString(Showing) & "s"
            Me.Text &= " (Drag/drop to rearrange the order)"
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub


    ''' <summary>
    ''' Returns the singular lowercase name of a record type; callers add the "s". Any other value
    ''' returns "", which would give a title of "All s".
    ''' </summary>
    Private Function eTypeString(eType As eRecord) As String
        Select Case eType
            Case eRecord.Chars
                Return "character"
            Case eRecord.Items
                Return "item"
            Case eRecord.Locations
                Return "location"
            Case Else
                Return ""
        End Select
    End Function


    ''' <summary>
    ''' Writes each row's 1-based position into its record's SortOrder. For example, rows keyed 7,
    ''' 3, 9 give SortOrder 1 to record 7, 2 to record 3 and 3 to record 9. Row keys are record IDs,
    ''' which is why they go straight to the ByID lookups.
    ''' </summary>
    Private Sub SaveSortOrder()
        Dim i As Integer
        Dim sc As Integer

        Try
            For i = 0 To SJL.Items.Count - 1
                sc = CInt(SJL.Items(i).Key)
                If Showing = eRecord.Chars Then
                    cProject.CharByID(sc).SortOrder = i + 1
                ElseIf Showing = eRecord.Locations Then
                    cProject.LocationByID(sc).SortOrder = i + 1
                ElseIf Showing = eRecord.Items Then
                    cProject.ItemByID(sc).SortOrder = i + 1
                End If
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub SaveFormSettings()
        cSettingsW.StoreWindowSettings("ItemList", Me)
        cSettingsW.StoreColumnSettings("ShowListSJ" & Showing, SJL)
    End Sub

    ''' <summary>
    ''' Unlike the other handlers, a print failure is shown to the user as well as logged.
    ''' </summary>
    Private Sub tsbPrintList_Click(sender As Object, e As EventArgs) Handles tsbPrintList.Click
        Try

            PrintList(cProject, Showing)

        Catch ex As Exception
            LogAndShow(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub AddProjectHandlers()
        Try
            AddHandler cProject.DidSomething, AddressOf cProject_Updated
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Any project change rebuilds the whole list, unless a batch deletion has set SuspendRedraw.
    ''' </summary>
    Private Sub cProject_Updated(u As IProjectUpdate)
        Filllist()
    End Sub

    Private Sub RemoveProjectHandlers()
        Try
            RemoveHandler cProject.DidSomething, AddressOf cProject_Updated
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub tsbHelp_Click(sender As Object, e As EventArgs) Handles tsbHelp.Click
        MsgBox("Drag and drop characters/items/locations to rearrange the order.")
    End Sub

    ''' <summary>
    ''' Only the character sort asks for confirmation; items and locations are sorted at once.
    ''' Filllist then redraws the list and writes the new positions back to SortOrder.
    ''' </summary>
    Private Sub SortToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SortToolStripMenuItem.Click
        If SJL.Items.Count() = 0 Then Exit Sub
        If Showing = eRecord.Chars Then
            If MsgBox("Sort alphabetically?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                cProject.SortCharAlpha()
                Filllist()
            End If
        ElseIf Showing = eRecord.Locations Then
            cProject.Locations.AlphaSort()
            Filllist()
        ElseIf Showing = eRecord.Items Then
            cProject.Items.AlphaSort()
            Filllist()
        End If
    End Sub

    ''' <summary>
    ''' Empties the search box and removes the selection; any error from the list is ignored.
    ''' </summary>
    Private Sub tsbClear_Click(sender As Object, e As EventArgs) Handles tsbClearFilter.Click
        tsmTB.Clear()
        Try
            SJL.DeselectAllAndDefocus(False)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Finds the next row whose text contains the search box text, ignoring case. The search starts
    ''' at the focused row itself, or at row 0 after focusing it when nothing is focused. If the
    ''' first pass finds nothing, it wraps once to row 0. For example, with 10 rows, focus on row 6
    ''' and the only match on row 2, rows 6 to 9 fail, CurrentIndex becomes 0, and the second pass
    ''' finds row 2. An empty search box matches the first row scanned.
    ''' </summary>
    Private Sub tsbFind_Click(sender As Object, e As EventArgs) Handles tsbFind.Click
        Dim CurrentIndex As Integer
        Dim FoundIt As Boolean
        Dim FirstLoop As Boolean

        Try

            FirstLoop = True

            If SJL.FocusedItem Is Nothing Then
                SJL.FocusRow(SJL.Items.ByIndex(0), True)
                CurrentIndex = 0
            Else
                CurrentIndex = SJL.FocusedRow.Index
            End If

            SJL.DeselectAll(False)
            SJL.RedrawBody()

            Do
                For y = CurrentIndex To SJL.Items.count - 1
                    Dim TestR As clsRow = SJL.Items(y)
                    If TestR.Text.ToLower.Contains(tsmTB.Text.ToLower) Then SJL.FocusRow(TestR, True) : SJL.EnsureVisibleByRow(TestR) : SJL.RedrawBody() : FoundIt = True : Exit For
                Next

                If FirstLoop And Not FoundIt Then
                    FirstLoop = False
                    ' A first pass that began at row 0 has already covered every row, so there is
                    ' nothing to wrap to.
                    If CurrentIndex > 0 Then CurrentIndex = 0 Else Exit Sub
                Else
                    ' Reached after a match on either pass, or after a failed second pass, so the
                    ' loop runs at most twice.
                    Exit Sub
                End If
            Loop

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Collects the IDs of the selected rows and puts the serialised records on the clipboard as
    ''' text; with no selection the clipboard is left unchanged.
    ''' </summary>
    Private Sub ctxCopy_Click(sender As Object, e As EventArgs) Handles ctxCopy.Click
        Dim TempC As New clsCollection(Of Integer)

        For Each sRow As clsRow In SJL.SelectedItems
            TempC.Add(CInt(sRow.Key), "", Nothing, Nothing)
        Next
        If TempC.Count() > 0 Then Clipboard.SetText(modPackage.Copy(cProject, Showing, TempC))
    End Sub

    Private Sub ctxPaste_Click(sender As Object, e As EventArgs) Handles ctxPaste.Click
        Dim TextType As String
        Dim PasteData As String
        Dim PasteFail As Boolean

        If Clipboard.ContainsText Then
            PasteData = Clipboard.GetText
            ' The detected type is used only to word the result message; modPaste.Paste decides on
            ' its own whether the data fits the type on screen.
            TextType = modPaste.GetPasteType(cProject, PasteData)
            If Not modPaste.Paste(cProject, Showing, PasteData) Then PasteFail = True
            If PasteFail Then
                MsgBox("Unable to paste '" & TextType & "' data here. Please check you are matching the data to the destination. (E.g. paste characters to a character list.)")
            Else
                MsgBox(cText.SentenceCase(TextType) & "(s) from the clipboard have been pasted into your project")
            End If
        Else
            MsgBox("The clipboard is empty")
        End If
    End Sub

    ''' <summary>
    ''' Sort and Copy are disabled when the list is empty; Paste stays enabled so that an empty list
    ''' can still receive data.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        If SJL.Items.Count() = 0 Then
            SortToolStripMenuItem.Enabled = False
            ctxCopy.Enabled = False
        Else
            SortToolStripMenuItem.Enabled = True
            ctxCopy.Enabled = True
        End If
    End Sub


    Private Sub StatusStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles StatusStrip1.ItemClicked

    End Sub

    Private Sub Panel3_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint

    End Sub

    Private Sub SJL_MouseDoubleclick(sender As Object, e As MouseEventArgs)
        Dim eid As Integer

        If SJL.FocusedItem Is Nothing Then Exit Sub

        Try
            eid = SJL.FocusedItem.Key
            ' Only positive keys are treated as record IDs that can be opened in an editor.
            If eid > 0 Then
                Select Case Showing
                    Case eRecord.Chars
                        If Not EditChar(cProject, eid, 0) Then Exit Sub
                    Case eRecord.Items
                        If Not EditItem(cProject, eid, 0) Then Exit Sub
                    Case eRecord.Locations
                        If Not EditLocation(cProject, eid, 0) Then Exit Sub
                    Case Else
                        Exit Sub
                End Select
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected rows to the drop position and then renumbers SortOrder from the new
    ''' visible order.
    ''' </summary>
    Private Sub SJL_DragDrop(sender As Object, e As DragEventArgs)
        Dim dropToKey As Integer
        Dim dTR As clsRow
        Dim SR As clsCollection(Of clsRow)
        Dim dp As Integer
        Dim dpscr As Point
        Dim tSJL As SJList

        If SJL.SelectedRows.Count() = 0 Then Exit Sub

        Try
            tSJL = SJL

            ' Drag coordinates arrive in screen space and must be converted to list client space
            ' before the row under the pointer can be found.
            dpscr = tSJL.PointToClient(New Point(e.X, e.Y))

            ' dp is -1 when no valid row is under the pointer, and then dTR is Nothing.
            dp = tSJL.RowIndexAt_ValidOnly(dpscr.Y)

            If dp >= 0 Then
                dTR = tSJL.Items(dp)
            Else
                dTR = Nothing
            End If

            Dim keys() As String = tSJL.SelectedKeys

            SR = New clsCollection(Of clsRow)

            SJL.SuppressUpdate()

            ' Each selected row is removed and held in SR, then added again next to the target row
            ' dTR in SelectedKeys order. Updates are suspended so the list is not redrawn after
            ' every step.
            For Each k As String In keys
                SR.Add(tSJL.Items.ByKey(k), "", Nothing, Nothing)
                tSJL.DeleteRow(k)
            Next

            For Each row As clsRow In SR
                tSJL.Items.Add(row, row.Key, dTR, Nothing)
            Next

            SJL.DeselectAll(False)
            ' dp was measured before the moved rows were taken out, so the row now at that index
            ' is selected, and it need not be one of the moved rows.
            SJL.SelectRow(dp)

            SJL.ResumeUpdate()

            SJL.RedrawBody()

            Dim Count As Integer = 0

            ' Unlike SaveSortOrder, which starts at 1, SortOrder is numbered here from 0 in list
            ' order. The Resort calls that follow then reorder the project's collection to match.
            For Each sRow As clsRow In SJL.Items
                Select Case Showing
                    Case eRecord.Chars
                        cProject.CharByID(sRow.Key).SortOrder = Count
                    Case eRecord.Items
                        cProject.ItemByID(sRow.Key).SortOrder = Count
                    Case eRecord.Locations
                        cProject.LocationByID(sRow.Key).SortOrder = Count
                    Case Else
                End Select
                Count += 1
            Next

            Select Case Showing
                Case eRecord.Chars
                    ResortCharacters(cProject)
                Case eRecord.Items
                    ResortItems(cProject)
                Case eRecord.Locations
                    ResortLocations(cProject)
            End Select

        Catch ex As Exception
            ' Resumes list updates on failure so the list is not left suspended.
            SJL.ResumeUpdate()
        End Try
    End Sub

End Class
