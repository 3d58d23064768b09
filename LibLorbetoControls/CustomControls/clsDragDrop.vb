Namespace CustomControls
''' <summary>
''' Holds the rows being dragged and the list they came from, stored when a drag starts and read by
''' the drop handler.
''' </summary>
Public Class clsDragDrop
    Private mvarRows() As clsRow = {}
    Private mvarSourceList As SJList

    ''' <summary>
    ''' Copies the list's selected rows, in list order.
    ''' </summary>
    Public Sub StoreDraggingRows(ByVal List As SJList)
        mvarSourceList = List
        Dim Rows As New List(Of clsRow)
        If List IsNot Nothing Then
            For Each R As clsRow In List.SelectedRows
                Rows.Add(R)
            Next
        End If
        mvarRows = Rows.ToArray
    End Sub

    Public Function ReadDraggingRows() As clsRow()
        Return mvarRows
    End Function

    Public ReadOnly Property LocalSourceList() As SJList
        Get
            Return mvarSourceList
        End Get
    End Property
End Class
End Namespace
