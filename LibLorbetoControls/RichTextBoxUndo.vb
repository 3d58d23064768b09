''' <summary>
''' Rich text box that keeps its own undo list of inserts, deletions and backspaces through
''' clsUndoRedoClass. The control's built-in undo is cleared each time a typing run is closed, so
''' only this list is replayed.
''' </summary>
Public Class RichTextBoxUndo

    #Region "Rich Edit 3.0+ EM_STREAMIN / EM_STREAMOUT"
        ' Callbacks for sending messages
        Private Delegate Function EditStreamCallback(ByVal dwCookie As System.IO.MemoryStream, ByVal pbBuff As IntPtr, ByVal cb As Integer, <System.Runtime.InteropServices.Out()> ByRef pcb As Integer) As Integer

        ''' <summary>
        ''' Used only to load msftedit.dll into the process, so the RICHEDIT50W window class exists
        ''' before the handle is created.
        ''' </summary>
        <System.Runtime.InteropServices.DllImport("kernel32.dll", CharSet:=System.Runtime.InteropServices.CharSet.Auto, SetLastError:=True)> _
        Private Shared Function LoadLibrary(ByVal lpFileName As String) As IntPtr
        End Function

        <System.Runtime.InteropServices.DllImport("user32.dll")> _
        Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
        End Function

        ''' <summary>
        ''' The EDITSTREAM class is passed as a pointer to its fields in declared order, which is
        ''' the form EM_STREAMOUT expects in lParam.
        ''' </summary>
        <System.Runtime.InteropServices.DllImport("user32.dll", CharSet:=System.Runtime.InteropServices.CharSet.Auto, SetLastError:=True)> _
        Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As UInteger, ByVal wParam As Integer, ByVal lParam As EDITSTREAM) As IntPtr
        End Function

        ''' <summary>
        ''' Shared, so the library is loaded once per process. Zero means it is not loaded yet or
        ''' the load failed, in which case the next handle creation tries again.
        ''' </summary>
        Private Shared msftEditHandle As IntPtr = IntPtr.Zero
        Private Const WM_SETREDRAW As Integer = &HB

        ''' <summary>
        ''' Field order must stay cookie, error, callback to match the layout the control reads.
        ''' </summary>
        <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential)> _
        Private Class EDITSTREAM
            Public dwCookie As System.IO.MemoryStream
            Public dwError As Integer
            Public pfnCallback As EditStreamCallback
        End Class

        ''' <summary>
        ''' Standard Win32 message numbers: 513 is 0x201 and 256 is 0x100.
        ''' </summary>
        Private Enum WindowMessages As Integer
            WM_LBUTTONDOWN = 513
            WM_RBUTTONDOWN = 516
            WM_MBUTTONDOWN = 519
            WM_KEYDOWN = 256
            WM_KEYUP = 257
        End Enum

        Public Const WM_USER As Integer = &H400
        Private Const EM_STREAMIN As Integer = (WM_USER + 73)
        Public Const EM_STREAMOUT As Integer = (WM_USER + 74)

        Public Const SF_UNICODE As Integer = &H10
        Public Const SF_TEXT As Integer = &H1
        Public Const SF_RTF As Integer = &H2
        Public Const SF_RTFNOOBJS As Integer = &H3
        Public Const SF_TEXTIZED As Integer = &H4
        Public Const SF_USECODEPAGE As Integer = &H20
        Public Const SF_NCRFORNONASCII As Integer = &H40
        Public Const CP_UTF8 As Integer = 65001
        ''' <summary>
        ''' With SF_USECODEPAGE the code page travels in the high word of wParam: 65001 (0xFDE9)
        ''' shifted left 16 bits.
        ''' </summary>
        Public Const CP_UTF8_HIGH As Integer = CP_UTF8 << 16
        Public Const SFF_SELECTION As Integer = &H8000 'only save selected rich text
        Public Const SFF_PLAINRTF = &H4000 'this seems to be necessary = 1 to save as Unicode CP = 1200

        ''' <summary>
        ''' Set drawing on or off on a rich text control.
        ''' </summary>
        ''' <param name="Enable">True is draw, False is not draw.</param>
        Private Sub SetRedraw(ByVal Enable As Boolean)
            ' A wParam of 1 resumes drawing and 0 suspends it. Resuming does not repaint by
            ' itself, so Invalidate and Update force the pending paint at once.
            If LibLorbeto.Compat.App.IsWindows() Then SendMessage(Me.Handle, WM_SETREDRAW, If(Enable, New IntPtr(1), IntPtr.Zero), IntPtr.Zero)
            If Enable Then
                Invalidate()
                Update()
            End If
        End Sub

        ''' <summary>
        ''' The class name is switched to RICHEDIT50W only when the DLL loaded; otherwise the base
        ''' rich edit class is kept.
        ''' </summary>
        Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
            Get
                ' Try to load msftedit.dll which is the Microsoft Rich Edit 4.1 DLL.
                ' This is the richest of the Rich Edit controls avaible as of Windows 7.
                ' If the load fails then the richest control available will be loaded.
                If msftEditHandle = IntPtr.Zero AndAlso LibLorbeto.Compat.App.IsWindows() Then
                    msftEditHandle = LoadLibrary("msftedit.dll")
                End If
                Dim cp As System.Windows.Forms.CreateParams = MyBase.CreateParams
                If msftEditHandle <> IntPtr.Zero Then
                    cp.ClassName = "RICHEDIT50W"
                End If
                Return cp
            End Get
        End Property

        ''' <summary>
        ''' Mono writes a \par after the last paragraph and reads it back as one more, empty line,
        ''' so there that \par is left out and Rtf = Rtf keeps the text as it was.
        ''' </summary>
        Public Shadows Property Rtf As String
            Get
                Return WithoutLastPar(MyBase.Rtf)
            End Get
            Set(value As String)
                MyBase.Rtf = value
            End Set
        End Property

        ''' <summary>
        ''' RTF read from a rich text box, less the \par Mono writes after the last paragraph. Shared,
        ''' so RTF passed through any other rich text box is set back without an added line too.
        ''' </summary>
        Public Shared Function WithoutLastPar(Rtf As String) As String
            If LibLorbeto.Compat.App.IsWindows() Then Return Rtf
            Return System.Text.RegularExpressions.Regex.Replace(Rtf, "\\par\s*\}\s*$", "}")
        End Function

        ''' <summary>
        ''' Streams the whole content out as RTF in the UTF-8 code page. The callback fills the
        ''' stream synchronously inside SendMessage, so the stream is complete once the call
        ''' returns.
        ''' </summary>
        Public Function ReadRTF() As String
            ' Elsewhere there is no rich edit window to stream from; the box gives its own RTF.
            If Not LibLorbeto.Compat.App.IsWindows() Then Return Me.Rtf
            Dim result = String.Empty
            Using mstream = New System.IO.MemoryStream()
                Dim es = New EDITSTREAM()
                ' es keeps the delegate referenced for the length of the SendMessage call, while
                ' the control is still calling back into it.
                es.pfnCallback = New EditStreamCallback(AddressOf EditStreamProc)
                es.dwCookie = mstream
                SendMessage(Me.Handle, EM_STREAMOUT, CP_UTF8_HIGH Or SF_USECODEPAGE Or SF_RTF, es)
                ' Rewind, since the callback writes left the position at the end.
                mstream.Seek(0L, System.IO.SeekOrigin.Begin)
                Using reader = New System.IO.StreamReader(mstream)
                    result = reader.ReadToEnd()
                End Using
            End Using
            Return result
        End Function

        ''' <summary>
        ''' Called repeatedly by the control with chunks of cb bytes, and each chunk is appended to
        ''' the cookie stream. Setting pcb to cb reports every byte as taken, and returning 0 lets
        ''' the stream continue.
        ''' </summary>
        Private Function EditStreamProc(ByVal dwCookie As System.IO.MemoryStream, ByVal pbBuff As IntPtr, ByVal cb As Integer, <System.Runtime.InteropServices.Out()> ByRef pcb As Integer) As Integer
            pcb = cb
            ' cb - 1 is the upper bound, so a zero-length chunk gives an empty array.
            Dim buffer = New Byte(cb - 1) {}
            System.Runtime.InteropServices.Marshal.Copy(pbBuff, buffer, 0, cb)
            dwCookie.Write(buffer, 0, cb)
            Return 0
        End Function
    #End Region

    #Region "Undo/Redo"
        ''' <summary>
        ''' WithEvents, so PerformUndo and PerformRedo reach the handlers below, which apply the
        ''' change to the text.
        ''' </summary>
        Private WithEvents UndoRedoHandler As New clsUndoRedoClass()

        Private Property IsTyping() As Boolean
            Get
                Return mvarIsTyping
            End Get
            Set(ByVal value As Boolean)
                mvarIsTyping = value
            End Set
        End Property
        Private mvarIsTyping As Boolean

        ''' <summary>
        ''' Property that returns true or false depending on whether another undo is
        ''' possible.
        ''' </summary>
        Public ReadOnly Property CanUndo() As Boolean
            Get
                Return UndoRedoHandler.CanUndo()
            End Get
        End Property

        ''' <summary>
        ''' Property that returns true or false depending on whether another redo is
        ''' possible.
        ''' </summary>
        Public ReadOnly Property CanRedo() As Boolean
            Get
                Return UndoRedoHandler.CanRedo()
            End Get
        End Property

        ''' <summary>
        ''' Clears both this list and the control's own undo buffer.
        ''' </summary>
        Public Overloads Sub ClearUndo()
            UndoRedoHandler.Clear()
            MyBase.ClearUndo()
        End Sub

        ''' <summary>
        ''' The current typing run is closed first, so text typed since the run started is recorded
        ''' before it is undone.
        ''' </summary>
        Public Overloads Sub Undo()
            Try
                'Update the last restorable item or add a new restorable item
                UpdateLastRestorableItem()

                'Perform the undo
                UndoRedoHandler.Undo()
            Catch ex As Exception
                Throw
            End Try
        End Sub

        Public Overloads Sub Redo()
            Try
                'Perform the redo
                UndoRedoHandler.Redo()
            Catch ex As Exception
                Throw
            End Try
        End Sub

        Public Sub AddDeletedItem(ByVal Pos As Integer, ByVal Text As String)
            AddRestorableItem(EditType.Deleted, Pos, Text)
        End Sub

        Public Sub AddInsertedItem(ByVal Pos As Integer, ByVal Text As String)
            AddRestorableItem(EditType.Inserted, Pos, Text)
        End Sub
        ''' <summary>
        ''' The deletion must be recorded before the assignment, because the selected text is gone
        ''' afterwards.
        ''' </summary>
        Public Sub ReplaceTextWithUndo(ByVal NewText As String)
            If Me.SelectedText.Length > 0 Then AddDeletedItem(Me.SelectionStart, Me.SelectedText)
            Dim InsertPos As Integer = Me.SelectionStart
            Me.SelectedText = NewText
            If NewText.Length > 0 Then AddInsertedItem(InsertPos, NewText)
        End Sub
        Public Sub DebugList()
            For Each UndoItem As RestorableItem In UndoRedoHandler.UndoItems
            Next

            For Each UndoItem As RestorableItem In UndoRedoHandler.RedoItems
            Next
        End Sub

        ''' <summary>
        ''' First any open typing run is closed. An empty Inserted item opened by a keystroke is
        ''' then reused; in every other case a new item is appended. Finally the current item's
        ''' fields are overwritten.
        ''' </summary>
        Private Sub AddRestorableItem(ByVal editType As EditType, ByVal Position As Integer, ByVal text As String)
            Dim RestorableItem As RestorableItem

            Try
                'Update the last restorable item or add a new restorable item
                Call UpdateLastRestorableItem()

                With UndoRedoHandler
                    'Only add a new item IF:
                    '1. The CURRENT undo item in the UndoHandler is not an insert item or
                    '2. The current insert item already has some text in it
                    'Otherwise, we just want to add to the current item, NOT add a new item
                    If .CurrentItem.EditType <> EditType.Inserted OrElse Not String.IsNullOrEmpty(.CurrentItem.Text) Then
                        RestorableItem = New RestorableItem()
                        RestorableItem.EditType = EditType.None
                        ' This text is overwritten just below.
                        RestorableItem.Text = "New Blank Item"
                        UndoRedoHandler.AddItem(RestorableItem)
                    End If

                    .CurrentItem.EditType = editType 'To know what step we're on
                    .CurrentItem.Position = Position 'To restore Cursor Position
                    .CurrentItem.Text = text 'To restore what we did last (or are working on if we're currently typing)
                End With
            Catch ex As Exception
                Throw
            End Try
        End Sub

        Private Function GetID() As Integer
            Static ID As Integer
            ID += 1
            Return ID
        End Function

        ''' <summary>
        ''' Closes a typing run: the text from the item's start to the caret becomes its text.
        ''' Example: item at 10, caret at 15 gives Text.Substring(10, 5). The base undo is cleared
        ''' so it cannot replay the same insertion a second time.
        ''' </summary>
        Private Sub UpdateLastRestorableItem()
            ' we dont want to do several undo for same insert
            MyBase.ClearUndo()
            Try
                If IsTyping Then
                    ' Only when the caret moved past the item's start; otherwise the item's text
                    ' is left unchanged.
                    If UndoRedoHandler.CurrentItem.EditType = EditType.Inserted AndAlso UndoRedoHandler.CurrentItem.Position < Me.SelectionStart Then
                        ' Clamp the caret so the substring cannot run past the end of the text.
                        If Me.SelectionStart > Me.Text.Length Then
                            Me.SelectionStart = Me.Text.Length
                        End If
                        UndoRedoHandler.CurrentItem.Text = Me.Text.Substring(UndoRedoHandler.CurrentItem.Position, Me.SelectionStart - UndoRedoHandler.CurrentItem.Position)
                    End If
                    Me.IsTyping = False
                End If
            Catch ex As Exception
                ' Reset even on failure, so later keys do not extend a broken run.
                Me.IsTyping = False
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' An Inserted item is undone by selecting its length at its position and deleting it.
        ''' Backspace and Deleted items put their text back at the position. Redraw is suspended so
        ''' the selection change and the edit paint once.
        ''' </summary>
        Private Sub UndoRestorableItem(ByVal RestorableItem As RestorableItem)
            'Turn off text box redraw
            SetRedraw(False)
            Try
                'Set the current selection position to where we need the text box cursor
                Me.SelectionStart = RestorableItem.Position
                Me.SelectionLength = 0
                Select Case RestorableItem.EditType
                    Case EditType.Inserted
                        ' so we undo the insert
                        Me.SelectionLength = RestorableItem.Text.Length
                        Me.SelectedText = ""
                    Case EditType.Backspace
                        Me.SelectedText = RestorableItem.Text
                    Case EditType.Deleted
                        Me.SelectedText = RestorableItem.Text
                End Select
            Catch ex As Exception
                Throw
            Finally
                'Turn text box redraw back on
                SetRedraw(True)
            End Try
        End Sub

        ''' <summary>
        ''' Replays the edit. Backspace removes exactly one character, because backspace items hold
        ''' one character; Deleted removes Text.Length characters.
        ''' </summary>
        Private Sub RedoRestorableItem(ByVal RestorableItem As RestorableItem)
            'Turn off text box redraw
            SetRedraw(False)
            Try
                'Set the current selection position to where we need the text box cursor
                Me.SelectionStart = RestorableItem.Position
                Me.SelectionLength = 0
                Select Case RestorableItem.EditType
                Case EditType.Inserted
                    Me.SelectedText = RestorableItem.Text
                Case EditType.Backspace
                    Me.SelectionLength = 1
                    Me.SelectedText = ""
                Case EditType.Deleted
                    Me.SelectionLength = RestorableItem.Text.Length
                    Me.SelectedText = ""
                End Select
            Catch ex As Exception
                Throw
            Finally
                'Turn text box redraw back on
                SetRedraw(True)
            End Try
        End Sub

        ''' <summary>
        ''' Runs before MyBase.WndProc, so SelectionStart and SelectedText still show the state
        ''' before the key or click takes effect.
        ''' </summary>
        Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
            Try
                'Monitor mouse activity and keyboard activity to determine when we finished "typing"
                Select Case CType(m.Msg, WindowMessages)
                    Case WindowMessages.WM_LBUTTONDOWN, WindowMessages.WM_RBUTTONDOWN, WindowMessages.WM_MBUTTONDOWN
                        UpdateLastRestorableItem()
                    Case WindowMessages.WM_KEYDOWN
                        'Get the Key code from the Message
                        Dim KeyCode As System.Windows.Forms.Keys = CType(m.WParam.ToInt32 And &HFFFF, System.Windows.Forms.Keys)
                        Select Case KeyCode
                            'We only want to update the last restorable item if the cursor is moving without typing
                            Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.PageUp, Keys.PageDown, Keys.Home, Keys.End, Keys.Escape, Keys.ControlKey, Keys.Alt, Keys.F1 To Keys.F12
                                ' With Shift held these keys extend the selection. The first one
                                ' still closes the typing run, at the caret before the selection
                                ' begins; later ones only extend the selection.
                                If MyComputer.Keyboard.ShiftKeyDown AndAlso Me.SelectionLength > 0 Then
                                    Exit Select
                                End If
                                UpdateLastRestorableItem()
                                'Finished typing
                            Case System.Windows.Forms.Keys.Enter, Keys.Return
                                ' An open run is closed and its text captured first; a run
                                ' already closed keeps its text. A selection being replaced is
                                ' recorded as Deleted before the one-character insert.
                                If Me.SelectionLength = 0 Then
                                    UpdateLastRestorableItem()
                                Else
                                    AddRestorableItem(EditType.Deleted, Me.SelectionStart, Me.SelectedText)
                                End If

                                'Remember the enter insert line
                                AddRestorableItem(EditType.Inserted, Me.SelectionStart, vbCr)
                            Case Keys.Space
                                If Me.SelectionLength = 0 Then
                                    UpdateLastRestorableItem()
                                Else
                                    AddRestorableItem(EditType.Deleted, Me.SelectionStart, Me.SelectedText)
                                End If

                                ' Same pattern as Enter, with a single space as the inserted text.
                                AddRestorableItem(EditType.Inserted, Me.SelectionStart, Strings.Space(1))
                                'Need to monitor when Backspace is pressed
                            Case Keys.Back
                                If Me.SelectionLength = 0 Then
                                    'First time back space pressed
                                    If Me.SelectionStart > 0 Then 'Only if we actually deleted a character
                                        ' Records the character just before the caret and its
                                        ' position, read before the base control removes it.
                                        AddRestorableItem(EditType.Backspace, Me.SelectionStart - 1, Me.Text.Substring(Me.SelectionStart - 1, 1))
                                    End If
                                Else
                                    'Subsequent back space pressed
                                    AddRestorableItem(EditType.Deleted, Me.SelectionStart, Me.SelectedText)
                                End If
                            Case Keys.Delete
                                If Me.SelectionLength = 0 Then
                                    ' At the end of the text Delete removes nothing, so nothing is
                                    ' recorded.
                                    If Me.SelectionStart < Me.TextLength Then
                                        AddRestorableItem(EditType.Deleted, Me.SelectionStart, Me.Text.Substring(Me.SelectionStart, 1))
                                    End If
                                Else
                                    'Delete pressed
                                    AddRestorableItem(EditType.Deleted, Me.SelectionStart, Me.SelectedText)
                                End If
                            Case Else
                                ' store char only if control key is not down
                                Dim handled As Boolean = False
                                ' Ctrl with any key except V or X is marked handled, so it opens
                                ' no typing item. Ctrl+V and Ctrl+X fall through because they
                                ' change the text. Shift alone is handled too: it types nothing
                                ' and replaces no selection.
                                If MyComputer.Keyboard.CtrlKeyDown Then
                                    Select Case KeyCode
                                            'ctrl+v ctrl+x handed in default
                                        Case Keys.V, Keys.X
                                        Case Else
                                            handled = True
                                            'ctrl+c do nothing
                                    End Select
                                ElseIf MyComputer.Keyboard.ShiftKeyDown Then
                                    handled = (KeyCode = Keys.ShiftKey)
                                ElseIf MyComputer.Keyboard.AltKeyDown Then
                                    'do nothing
                                End If
                                ' First key of a run: record any overwritten selection, then an
                                ' empty Inserted item at the caret, which UpdateLastRestorableItem
                                ' fills when the run ends. While IsTyping is set, later keys add
                                ' nothing.
                                If Not handled AndAlso Not IsTyping Then
                                    If Me.SelectionLength > 0 Then
                                        AddRestorableItem(EditType.Deleted, Me.SelectionStart, Me.SelectedText)
                                    End If
                                    AddRestorableItem(EditType.Inserted, Me.SelectionStart, "")
                                    'start typing
                                    Me.IsTyping = True
                                End If
                        End Select
                End Select
            Catch ex As Exception
                LibLorbeto.Globals.modGlobals.cLog.AddAction(ex, Reflection.MethodInfo.GetCurrentMethod())
            End Try
            ' Always forwarded, even after an exception above was logged.
            MyBase.WndProc(m)
        End Sub

        Private mvarPrevCursorLoc As Integer = -1
        Private mvarCurrentCursorLoc As Integer

        Private Sub RichTextBoxUndo_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.SelectionChanged
            mvarPrevCursorLoc = mvarCurrentCursorLoc
            mvarCurrentCursorLoc = Me.SelectionStart
        End Sub

        ''' <summary>
        ''' e.CurrentItem is the item being undone. None items are placeholders and change no text.
        ''' </summary>
        Private Sub UndoRedoHandler_UndoHappened(ByVal sender As Object, ByVal e As UndoRedoEventArgs) Handles UndoRedoHandler.PerformUndo
            Dim RestorableItem As RestorableItem
            ' Get the current item - replicated here so we get it before we undo it...
            RestorableItem = e.CurrentItem
            Select Case RestorableItem.EditType
                Case EditType.None
                    'Ignore none
                Case Else
                    UndoRestorableItem(RestorableItem)
            End Select

        End Sub

        Private Sub UndoRedoHandler_RedoHappened(ByVal sender As Object, ByVal e As UndoRedoEventArgs) Handles UndoRedoHandler.PerformRedo
            Dim RestorableItem As RestorableItem
            ' Get the current item - replicated here so we get it before we undo it...
            RestorableItem = e.CurrentItem
            Select Case RestorableItem.EditType
                Case EditType.None
                    'Ignore none
                Case Else
                    RedoRestorableItem(RestorableItem)
            End Select

        End Sub
    #End Region

End Class

''' <summary>
''' One undo step: the kind of edit, the position it applies at, and the text inserted or removed.
''' </summary>
Public Structure RestorableItem
    Public Property EditType() As EditType
    Public Property Position() As Integer
    Public Property Text() As String
    Public Overrides Function ToString() As String
        Return "Position: " & Position & " Action: " & EditType.ToString() & " Text: [" & Text & "]"
    End Function
End Structure
