' A RichTextBox that keeps its own undo/redo history in UndoRedoHandler instead of relying on the
' built-in one. WndProc sees key and mouse messages before the base control acts on them and
' records each edit as a RestorableItem holding a type, a position and text. Typing opens a run
' with an empty Inserted item and sets IsTyping. UpdateLastRestorableItem later closes the run by
' copying the text from the run's start up to the caret. Undo closes any open run and then asks
' the handler, whose PerformUndo and PerformRedo events replay the item by selecting at its
' position and replacing the selected text. ReadRTF streams the content out as RTF through
' EM_STREAMOUT into a memory stream.
Option Strict On

Imports System.Runtime.InteropServices
Imports LibLorbeto.Globals

Public Class RichTextBoxUndo
    Inherits RichTextBox

#Region "ActionsEnum"

    ''' <summary>
    ''' Windows messages intercepted by the control
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum WindowMessages As Integer
        ''' <summary>
        ''' The left mouse button has been pressed
        ''' </summary>
        ''' <remarks></remarks>
        WM_LBUTTONDOWN = 513
        ''' <summary>
        ''' The right mouse button has been pressed
        ''' </summary>
        ''' <remarks></remarks>
        WM_RBUTTONDOWN = &H204

        ''' <summary>
        ''' The middle mouse button has been pressed
        ''' </summary>
        ''' <remarks></remarks>
        WM_MBUTTONDOWN = &H207

        ''' <summary>
        ''' A key has been pressed
        ''' </summary>
        ''' <remarks></remarks>
        WM_KEYDOWN = &H100

        ''' <summary>
        ''' A key has been released
        ''' </summary>
        ''' <remarks></remarks>
        WM_KEYUP = &H101
    End Enum
#End Region
#Region "Imports"

    ''' <summary>
    ''' Marshalled in field order to the native stream-out message. dwCookie is the MemoryStream
    ''' passed back to each callback, and pfnCallback is the delegate the control calls with each
    ''' chunk of output.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Private Class EDITSTREAM
        Public dwCookie As IO.MemoryStream
        Public dwError As Integer
        Public pfnCallback As EditStreamCallback
    End Class



    ''' <summary>
    ''' SendMessage overload that marshals an EDITSTREAM as lParam; the only call is the stream-out
    ''' in ReadRTF.
    ''' </summary>
    Private Declare Auto Function SendMessage Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal msg As UInt32, ByVal wParam As Integer, ByVal lParam As EDITSTREAM) As IntPtr

#End Region
#Region "Constants"
    Public Const WM_USER As Int32 = 1024 '(&H400)

    Private Const EM_STREAMIN As Int32 = 1097
    Public Const EM_STREAMOUT As Int32 = 1098   '( WM_USER + 74)
    Public Const SF_UNICODE As Int32 = &H10&
    Public Const SF_TEXT As Int32 = &H1&
    Public Const SF_RTF As Int32 = &H2&
    Public Const SF_RTFNOOBJS As Int32 = &H3&
    Public Const SF_TEXTIZED As Int32 = &H4&
    Public Const SF_USECODEPAGE As Int32 = &H20&
    Public Const SF_NCRFORNONASCII As Int32 = (&H40)        ' // ...& replace w/ &H XML 
    Public Const CP_UTF8 As Int32 = 65001
    Public Const CP_UTF8_HIGH As Int32 = &HFDE90000
    Public Const SFF_SELECTION As Int32 = &H8000&
    Public Const SFF_PLAINRTF As Int32 = &H4000&


#End Region

#Region "Designer"
    ''' <summary>
    ''' Holds the undo and redo lists. WithEvents lets its PerformUndo and PerformRedo events reach
    ''' the handlers at the end of the class, which apply the item to the text.
    ''' </summary>
    Private WithEvents UndoRedoHandler As New clsUndoRedoClass()
#End Region

#Region "Members"
    ''' <summary>
    ''' True while a typing run is open, meaning the current item is an Inserted item whose text is
    ''' filled in from the control's text when the run closes.
    ''' </summary>
    Private mvarIsTyping As Boolean
    ''' <summary>
    ''' Previous and current caret positions, shifted on each SelectionChanged; the previous one is
    ''' -1 until the first change.
    ''' </summary>
    Private mvarPrevCursorLoc As Integer = -1
    Private mvarCurrentCursorLoc As Integer

#End Region

    ''' <summary>
    ''' SF_USECODEPAGE together with CP_UTF8_HIGH asks for RTF encoded in the UTF-8 code page. The
    ''' control delivers the output in chunks through EditStreamProc, which appends them to the
    ''' memory stream; the stream is then rewound and read back as a string.
    ''' </summary>
    Public Function ReadRTF() As String
        Dim RTF As String = String.Empty
        ' read the rich text into a memory stream
        Using MemoryStream As New System.IO.MemoryStream
            Dim editstream As New EDITSTREAM
            editstream.pfnCallback = AddressOf EditStreamProc
            editstream.dwCookie = MemoryStream

            ' SendMessage is synchronous, so every callback has run and the stream is complete
            ' before the seek.
            SendMessage(Me.Handle, EM_STREAMOUT, CP_UTF8_HIGH Or SF_USECODEPAGE Or SF_RTF, editstream)
            ' The writes leave the position at the end; without rewinding, ReadToEnd would return
            ' an empty string.
            MemoryStream.Seek(0, System.IO.SeekOrigin.Begin)
            Using SR As New System.IO.StreamReader(MemoryStream)
                RTF = SR.ReadToEnd
            End Using
        End Using
        Return RTF

    End Function
    ''' <summary>
    ''' Matches the native callback: a cookie, a pointer to the buffer, its byte count cb, and pcb
    ''' by reference for the number of bytes taken.
    ''' </summary>
    Private Delegate Function EditStreamCallback(ByVal dwCookie As System.IO.MemoryStream, ByVal pbBuff As IntPtr, ByVal cb As Int32, ByRef pcb As Int32) As Int32

    ''' <summary>
    ''' Copies each chunk of cb bytes from the native buffer into the cookie's stream and reports
    ''' all cb bytes as taken; returning 0 lets streaming continue. For example, a call with cb =
    ''' 4096 appends 4096 bytes.
    ''' </summary>
    Private Function EditStreamProc(ByVal dwCookie As System.IO.MemoryStream, ByVal pbBuff As IntPtr, ByVal cb As Int32, ByRef pcb As Int32) As Int32

        Dim Buff() As Byte

        pcb = cb
        ' An upper bound of cb - 1 gives exactly cb elements, and cb = 0 gives an empty array.
        ReDim Buff(cb - 1)
        Marshal.Copy(pbBuff, Buff, 0, cb)
        dwCookie.Write(Buff, 0, cb)
        Return 0
    End Function
#Region "Properties"
    Private Property IsTyping() As Boolean
        Get
            Return mvarIsTyping
        End Get
        Set(ByVal value As Boolean)
            mvarIsTyping = value
        End Set
    End Property

    ''' <summary>
    ''' Reads the handler's history, not the base control's, whose undo buffer is emptied every time
    ''' a run closes.
    ''' </summary>
    Public ReadOnly Property CanUndo() As Boolean
        Get
            Return UndoRedoHandler.CanUndo()
        End Get
    End Property

    Public ReadOnly Property CanRedo() As Boolean
        Get
            Return UndoRedoHandler.CanRedo()
        End Get
    End Property
#End Region


    ''' <summary>
    ''' Shadows only hides the base methods, so a call through a RichTextBox-typed reference reaches
    ''' the base behaviour and bypasses this history. This version empties both histories.
    ''' </summary>
    Public Shadows Sub ClearUndo()
        UndoRedoHandler.Clear()
        MyBase.ClearUndo()
    End Sub
    ''' <summary>
    ''' Closing the open run first gives the current Inserted item its typed text. Without that, an
    ''' unfinished run would be undone with empty text, which selects zero characters and removes
    ''' nothing.
    ''' </summary>
    Public Shadows Sub Undo()
        Try
            UpdateLastRestorableItem()
            UndoRedoHandler.Undo()
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub
    Public Shadows Sub Redo()
        Try
            UndoRedoHandler.Redo()
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub

    ''' <summary>
    ''' Lets callers record an edit at a given position as one undoable item, in the same form the
    ''' key handling produces.
    ''' </summary>
    Public Sub AddDeletedItem(Pos As Integer, Text As String)
        AddRestorableItem(EditType.Deleted, Pos, Text)
    End Sub
    Public Sub AddInsertedItem(Pos As Integer, Text As String)
        AddRestorableItem(EditType.Inserted, Pos, Text)
    End Sub
    Public Sub DebugList()
        For Each Item As RestorableItem In UndoRedoHandler.UndoItems()
        Next

        For Each Item As RestorableItem In UndoRedoHandler.RedoItems()
        Next


    End Sub

    ''' <summary>
    ''' Closes any open run first. If the current item is then an empty Inserted item, such as a run
    ''' that closed with nothing typed, it is reused; otherwise a placeholder of type None is
    ''' appended. Either way, the current item's fields are then overwritten with the new edit.
    ''' </summary>
    Private Sub AddRestorableItem(itemEditType As EditType, Position As Integer, text As String)
        Try
            UpdateLastRestorableItem()
            With UndoRedoHandler
                If Not (.CurrentItem.EditType = EditType.Inserted AndAlso String.IsNullOrEmpty(.CurrentItem.Text)) Then
                    Dim R As New RestorableItem()
                    R.EditType = EditType.None
                    R.Text = "New Blank Item"
                    UndoRedoHandler.AddItem(R)
                End If
                .CurrentItem.EditType = itemEditType
                .CurrentItem.Position = Position
                .CurrentItem.Text = text
            End With
        Catch Ex As Exception
            Throw Ex

        End Try
    End Sub

    Private mvarCurrentID As Integer
    Private Function GetID() As Integer
        mvarCurrentID += 1
        GetID = mvarCurrentID
    End Function
    ''' <summary>
    ''' Clears the base undo buffer on every call, so the built-in undo never holds edits this class
    ''' tracks. If a run is open, its Inserted text becomes the span from its Position to the caret.
    ''' For example, a run opened at 10 with the caret now at 14 takes Text.Substring(10, 4). With
    ''' the caret at or before Position, the text is left as it was. IsTyping is reset on success
    ''' and before rethrowing an error.
    ''' </summary>
    Private Sub UpdateLastRestorableItem()
        MyBase.ClearUndo()
        Try

            If IsTyping Then
                With UndoRedoHandler.CurrentItem
                    If .EditType = EditType.Inserted Then
                        If .Position < MyBase.SelectionStart Then
                            .Text = MyBase.Text.Substring(.Position, MyBase.SelectionStart - .Position)
                        End If
                    End If
                    IsTyping = False
                End With
            End If
        Catch ex As Exception
            IsTyping = False
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Puts the caret at the item's Position. An Inserted item has Text.Length characters selected
    ''' and removed (for example, Inserted at 3 "abc" removes characters 3 to 5). Backspace and
    ''' Deleted items have their saved text put back. Other types only move the caret.
    ''' </summary>
    Private Sub UndoRestorableItem(RestorableItem As RestorableItem)
        Try
            MyBase.SelectionStart = RestorableItem.Position
            MyBase.SelectionLength = 0

            Select Case RestorableItem.EditType
                Case EditType.Inserted
                    MyBase.SelectionLength = RestorableItem.Text.Length
                    MyBase.SelectedText = ""
                Case EditType.Backspace
                    MyBase.SelectedText = RestorableItem.Text
                Case EditType.Deleted
                    MyBase.SelectedText = RestorableItem.Text
            End Select
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the undo: Inserted text is put back, a Backspace removes the one character at
    ''' Position (the character before the original caret), and Deleted removes Text.Length
    ''' characters. These edits send no key messages, so WndProc records nothing for them.
    ''' </summary>
    Private Sub RedoRestorableItem(RestorableItem As RestorableItem)
        Try
            MyBase.SelectionStart = RestorableItem.Position
            MyBase.SelectionLength = 0
            Select Case RestorableItem.EditType
                Case EditType.Inserted
                    MyBase.SelectedText = RestorableItem.Text
                Case EditType.Backspace
                    MyBase.SelectionLength = 1
                    MyBase.SelectedText = ""
                Case EditType.Deleted
                    MyBase.SelectionLength = RestorableItem.Text.Length
                    MyBase.SelectedText = ""
            End Select
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#Region "Event Handlers"
    ''' <summary>
    ''' Edits are recorded before MyBase.WndProc runs, so Text and SelectionStart still show the
    ''' state before the key takes effect. Exceptions are logged and swallowed so the message always
    ''' reaches the base control.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message) ' Intercepting Messages - the fun begins
        Try
            Select Case m.Msg
                Case WindowMessages.WM_KEYDOWN
                    ' Keeps only the key-code bits, so a key combined with a modifier still
                    ' matches its plain case.
                    Dim wParam = CType(m.WParam, Keys) And Not Keys.Modifiers
                    Select Case wParam
                        ' These keys move the caret or do nothing to the text, so they only close
                        ' the open run at the caret where it stands before the move.
                        Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.PageUp, Keys.PageDown, Keys.Home, Keys.End,
                        Keys.Escape, Keys.ControlKey, Keys.Alt, Keys.F1 To Keys.F12
                            ' With Shift held, arrows and similar keys extend the selection. The
                            ' first one still closes the typing run, at the caret before the
                            ' selection begins; later ones only extend the selection.
                            If Not MyComputer.Keyboard.ShiftKeyDown OrElse MyBase.SelectionLength = 0 Then
                                UpdateLastRestorableItem()
                            End If
                        Case Keys.Return, Keys.Enter
                            ' The text recorded here is replaced by the span up to the caret when
                            ' the run ends. A selection it replaces is recorded as a deletion first.
                            If MyBase.SelectionLength > 0 Then
                                Me.AddRestorableItem(EditType.Deleted, MyBase.SelectionStart, MyBase.SelectedText)
                            End If
                            Me.AddRestorableItem(EditType.Inserted, MyBase.SelectionStart, vbCrLf)
                            Me.IsTyping = True
                        Case Keys.Space
                            If MyBase.SelectionLength > 0 Then
                                Me.AddRestorableItem(EditType.Deleted, MyBase.SelectionStart, MyBase.SelectedText)
                            End If
                            Me.AddRestorableItem(EditType.Inserted, MyBase.SelectionStart, Space(1))
                            Me.IsTyping = True
                        ' With no selection at position 0 there is nothing to erase, so nothing is
                        ' recorded. Otherwise the character before the caret becomes a Backspace
                        ' item: in "hello" with the caret at 5, the item is at 4 with text "o".
                        Case Keys.Back
                            If MyBase.SelectionLength = 0 Then
                                If MyBase.SelectionStart > 0 Then
                                    Me.AddRestorableItem(EditType.Backspace, MyBase.SelectionStart - 1, MyBase.Text.Substring(MyBase.SelectionStart - 1, 1))
                                End If
                            Else
                                Me.AddRestorableItem(EditType.Deleted, MyBase.SelectionStart, MyBase.SelectedText)
                            End If
                        ' At the end of the text nothing is recorded. In "hello" with the caret at
                        ' 2, the item is Deleted at 2 with text "l".
                        Case Keys.Delete
                            If MyBase.SelectionLength = 0 Then
                                If MyBase.SelectionStart < MyBase.TextLength Then
                                    Me.AddRestorableItem(EditType.Deleted, MyBase.SelectionStart, MyBase.Text.Substring(MyBase.SelectionStart, 1))
                                End If
                            Else
                                Me.AddRestorableItem(EditType.Deleted, MyBase.SelectionStart, MyBase.SelectedText)
                            End If
                        Case Else
                            ' OK = True marks a key as not editing. With Ctrl held, only V and X
                            ' count as edits. With no Ctrl or Shift, OK stays False, so any other
                            ' key, with or without Alt, counts as an edit.
                            Dim OK As Boolean = False
                            If MyComputer.Keyboard.CtrlKeyDown Then

                                Select Case wParam
                                    Case Keys.V, Keys.X
                                    Case Else
                                        OK = True
                                End Select
                            Else
                                If MyComputer.Keyboard.ShiftKeyDown Then
                                    ' Shift alone types nothing and replaces no selection.
                                    OK = (wParam = Keys.ShiftKey)
                                Else
                                    If MyComputer.Keyboard.AltKeyDown Then

                                    Else

                                    End If
                                End If

                            End If

                            ' A run opens only when none is open, so the characters typed in a row
                            ' collect into one Inserted item. For example, Ctrl+V opens an empty
                            ' run whose text becomes the pasted span when it closes. Ctrl+X
                            ' records the cut as Deleted plus an empty run, which stays empty and
                            ' is reused by the next item.
                            If Not OK AndAlso IsTyping = False Then
                                If MyBase.SelectionLength > 0 Then
                                    'control delete text
                                    AddRestorableItem(EditType.Deleted, MyBase.SelectionStart, MyBase.SelectedText)
                                End If
                                AddRestorableItem(EditType.Inserted, MyBase.SelectionStart, "")

                                'control add  text
                                Me.IsTyping = True
                            End If

                    End Select
                ' A click can move the caret, so the run closes at the caret as it stands before
                ' the click is handled.
                Case WindowMessages.WM_LBUTTONDOWN, WindowMessages.WM_RBUTTONDOWN, WindowMessages.WM_MBUTTONDOWN
                    UpdateLastRestorableItem()

            End Select

        Catch ex As Exception
            modGlobals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

        MyBase.WndProc(m)
    End Sub

    Private Sub RichTextBoxUndo_SelectionChanged(sender As Object, e As EventArgs) Handles Me.SelectionChanged
        mvarPrevCursorLoc = mvarCurrentCursorLoc
        mvarCurrentCursorLoc = MyBase.SelectionStart
    End Sub
    ''' <summary>
    ''' Both handlers take the item carried by the event and skip placeholders of type None.
    ''' </summary>
    Private Sub UndoRedoHandler_UndoHappened(sender As Object, e As UndoRedoEventArgs) Handles UndoRedoHandler.PerformUndo
        Dim RestorableItem As RestorableItem = e.CurrentItem
        If RestorableItem.EditType <> EditType.None Then
            UndoRestorableItem(RestorableItem)
        End If
    End Sub
    Private Sub UndoRedoHandler_RedoHappened(sender As Object, e As UndoRedoEventArgs) Handles UndoRedoHandler.PerformRedo
        Dim RestorableItem As RestorableItem = e.CurrentItem
        If RestorableItem.EditType <> EditType.None Then
            RedoRestorableItem(RestorableItem)
        End If

    End Sub
#End Region

End Class
