''' <summary>
''' Keeps an undo history of RestorableItem. CurrentItem holds the latest edit, UndoStack holds
''' earlier ones, and RedoStack holds undone ones. The handlers of the two events do the actual
''' reversal. For example, after AddItem A and AddItem B, Undo raises PerformUndo with B, pushes B
''' onto RedoStack, and makes A current.
''' </summary>
Public Class clsUndoRedoClass
    Private UndoStack As New Stack(Of RestorableItem)
    Private RedoStack As New Stack(Of RestorableItem)
    Dim mvarCurrentItem As RestorableItem
    Public CurrentItem As RestorableItem = Nothing
    Public Event PerformUndo As EventHandler(Of UndoRedoEventArgs)
    Public Event PerformRedo As EventHandler(Of UndoRedoEventArgs)

    Public Sub Clear()
        UndoStack.Clear()
        RedoStack.Clear()
        CurrentItem = Nothing
    End Sub
    Public Sub AddItem(item As RestorableItem)
        ' An item marked None is never stored, so the empty starting state never ends up in the
        ' history.
        If CurrentItem.EditType <> EditType.None Then
            ' Push the current item onto the undo stack
            UndoStack.Push(CurrentItem)
        End If
        ' Update the current item reference
        CurrentItem = item
        ' A new edit makes the undone chain invalid, so it is discarded.
        RedoStack.Clear()
    End Sub
    Public Sub Undo()
        If CurrentItem.EditType <> EditType.None Then
            RedoStack.Push(CurrentItem)
        End If
        ' The event fires before CurrentItem moves, so handlers get the item being undone.
        RaiseEvent PerformUndo(Me, New UndoRedoEventArgs(CurrentItem))
        If CanUndo() Then
            CurrentItem = UndoStack.Pop()
        Else
            ' With nothing earlier, the current item is reset and marked None, so a later AddItem
            ' or Redo will not push it.
            CurrentItem = Nothing
            CurrentItem.EditType = EditType.None
        End If
    End Sub
    Public Sub Redo()
        ' Does nothing when no undone item remains.
        If CanRedo() Then
            If CurrentItem.EditType <> EditType.None Then
                ' Move the current item to the undo stack
                UndoStack.Push(CurrentItem)
            End If
            ' Restore the next item from the redo stack
            CurrentItem = RedoStack.Pop()
            ' Handlers receive the popped item, which is now current, so they can reapply it.
            RaiseEvent PerformRedo(Me, New UndoRedoEventArgs(CurrentItem))
        End If
    End Sub
    Public Function CanUndo() As Boolean
        Return UndoStack.Count > 0
    End Function
    Public Function CanRedo() As Boolean
        Return RedoStack.Count > 0
    End Function
    Public Function UndoItems() As List(Of RestorableItem)
        ' Stack enumeration runs from the top, so index 0 is the most recent item.
        Return UndoStack.ToList
    End Function
    Public Function RedoItems() As List(Of RestorableItem)
        Return RedoStack.ToList
    End Function
End Class
''' <summary>
''' Carries the item an undo or redo handler must reverse or reapply.
''' </summary>
Public Class UndoRedoEventArgs
    Inherits EventArgs
    Private _CurrentItem As RestorableItem
    Public ReadOnly Property CurrentItem As RestorableItem
        Get
            Return _CurrentItem
        End Get
    End Property
    Public Sub New(currentItem As RestorableItem)
        _CurrentItem = currentItem
    End Sub

End Class
