' Keeps a keyed, zero-based collection of rows in which each row's Index should equal its
' position. Keys are lowercased on add and on key removal, so lookups ignore case. Removals, and
' adds given a Before or After position, call RenumberRows unless updates are suppressed.
' SuppressUpdate and ResumeUpdate nest by counting, and ResumeUpdate does not renumber, so a
' caller making a batch of changes should call RenumberRows after resuming. Every Add sets
' NeedsSort and Clear resets it.
Option Explicit On
Option Strict On
Namespace CustomControls
Public Class clsGridRows
    Inherits LibLorbeto.clsCollectionZB(Of LibLorbetoControls.CustomControls.clsRow)

    Private _NeedsSort As Boolean
    Public Property NeedsSort As Boolean
        Get
            Return _NeedsSort
        End Get
        Set(value As Boolean)
            _NeedsSort = value
        End Set
    End Property

    ''' <summary>
    ''' The count above zero means suppressed. A ResumeUpdate without a matching SuppressUpdate
    ''' drives it negative, which still counts as not suppressed, and ClearSuppressCount resets it.
    ''' </summary>
    Private SuppressCount As Integer = 0
    Public Sub SuppressUpdate()
        SuppressCount += 1
    End Sub
    Public Sub ResumeUpdate()
        SuppressCount -= 1
    End Sub
    Protected Friend Sub ClearSuppressCount()
        SuppressCount = 0
    End Sub
    Private Function Suppressed() As Boolean
        If SuppressCount > 0 Then Return True
        Return False
    End Function
    ''' <summary>
    ''' An empty Key falls back to the row's own Key. An appended row with Index -1 gets the last
    ''' position; for example, appending to three rows gives Index 3. A positional insert shifts the
    ''' others, so all rows are renumbered. Exceptions are swallowed and the result stays False.
    ''' </summary>
    Public Overloads Function Add(ByVal R As clsRow, Optional ByVal Key As String = "", Optional ByVal Before As Object = Nothing, Optional ByVal After As Object = Nothing) As Boolean
        Add = False
        Try

            If Key = "" Then Key = R.Key
            Key = Key.ToLower
            Add = MyBase.Add(R, Key, Before, After)

            If Before Is Nothing And After Is Nothing Then
                If R.Index = -1 Then
                    R.Index = cCol.Count - 1
                End If

            Else
                If Not Suppressed() Then
                    RenumberRows()
                End If

            End If

            NeedsSort = True
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' This is a full pass, O(n), and it overwrites every row's Index with its current zero-based
    ''' position.
    ''' </summary>
    Public Sub RenumberRows()
        For RowN As Integer = 0 To cCol.Count - 1
            cCol(RowN).Item.Index = RowN
        Next
    End Sub
    Public Overloads Sub Clear()
        NeedsSort = False
        MyBase.Clear()
    End Sub
    Public Overloads Sub RemoveByKey(ByVal Key As String)
        Me.Remove(Key)
    End Sub
    ''' <summary>
    ''' The key is lowercased to match how Add stored it. A missing key returns False without
    ''' renumbering.
    ''' </summary>
    Public Overloads Function Remove(ByVal Key As String) As Boolean
        Key = Key.ToLower
        If cCol.Contains(Key) Then
            Dim CI As LibLorbeto.clsCollection(Of LibLorbetoControls.CustomControls.clsRow).clsItem = cCol(Key)
            cCol.Remove(CI)
            Remove = True
            If Not Suppressed() Then
                RenumberRows()
            End If
        Else
            Return False
        End If
    End Function
    Public Overloads Function Remove(ByVal Index As Integer) As Boolean
        Try
            MyBase.Remove(Index)
            If Not Suppressed() Then
                RenumberRows()
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' This is a linear search using Equals; it returns -1 when the row is absent.
    ''' </summary>
    Public Function IndexOfItem(ByVal R As clsRow) As Integer
        For RowIndex = 0 To Me.Count - 1
            If cCol(RowIndex).Item.Equals(R) Then Return RowIndex
        Next
        Return -1
    End Function
    ''' <summary>
    ''' A row with an empty Key was stored under no usable key, so it is found by searching for the
    ''' row itself. Other rows are found by their lowercased Key.
    ''' </summary>
    Public Overloads Function Remove(ByVal R As LibLorbetoControls.CustomControls.clsRow) As Boolean
        If R.Key.Length = 0 Then
            Dim index As Integer = Me.IndexOfItem(R)
            If index >= 0 Then
                cCol.RemoveAt(index)
                Remove = True
                If Not Suppressed() Then
                    RenumberRows()
                End If
            Else
                Remove = False
            End If
        Else
            If cCol.Contains(R.Key.ToLower) Then
                Dim CI As LibLorbeto.clsCollection(Of LibLorbetoControls.CustomControls.clsRow).clsItem = cCol(R.Key.ToLower)
                cCol.Remove(CI)
                Remove = True
                If Not Suppressed() Then
                    RenumberRows()
                End If
            Else
                Return False
            End If

        End If

    End Function


End Class
End Namespace
