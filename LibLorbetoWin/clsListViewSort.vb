Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports Microsoft.VisualBasic

''' <summary>
''' Row comparer for a ListView sorter. SortColumn picks the subitem and Order sets the direction.
''' With SortOrder.None every pair compares equal.
''' </summary>
Public Class clsListViewSort
    Implements System.Collections.IComparer

    Private mvarColumnToSort As Integer
    Private mvarOrderOfSort As SortOrder
    Private ObjectCompare As System.Collections.CaseInsensitiveComparer

    Sub New()

        ' initialize property variables
        mvarColumnToSort = 0
        mvarOrderOfSort = SortOrder.None

        ' initialize CaseInsensitiveComparer object
        ObjectCompare = New System.Collections.CaseInsensitiveComparer()

    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare

        Dim ListItemX As ListViewItem
        Dim ListItemY As ListViewItem
        Dim ItemX As String
        Dim ItemY As String
        Dim CompareResult As Integer


        ' cast the objects to be compared to ListViewItem objects
        ListItemX = CType(x, ListViewItem)
        ListItemY = CType(y, ListViewItem)

        ' A row with no subitem at the sort column compares equal to any other row.
        If mvarColumnToSort >= ListItemX.SubItems.Count Then Return 0

        If mvarColumnToSort >= ListItemY.SubItems.Count Then Return 0

        ' prepare the values
        ItemX = ListItemX.SubItems(mvarColumnToSort).Text
        ItemY = ListItemY.SubItems(mvarColumnToSort).Text

        'strip leading currency symbols
        Try
            ' Stripping leading currency signs and trailing percent signs lets "$12.50" and "15%"
            ' reach the numeric test as "12.50" and "15".
            ItemX = ItemX.TrimStart("$"c, "£"c, "€"c)
            ItemY = ItemY.TrimStart("$"c, "£"c, "€"c)

            ItemX = ItemX.TrimEnd("%"c)
            ItemY = ItemY.TrimEnd("%"c)
        Catch ex As Exception

        End Try

        ' determine whether the objects are numbers
        If IsNumeric(ItemX) AndAlso IsNumeric(ItemY) Then

            ' compare numerically
            Try
                ' Equal values give 0.
                CompareResult = CDbl(ItemX).CompareTo(CDbl(ItemY))
            Catch ex As Exception

            End Try

            ' determine whether the objects are percentage
        ElseIf ItemX.EndsWith("%") And ItemY.EndsWith("%") Then

            Try
                CompareResult = Val(ItemX.Replace("%", "")).CompareTo(Val(ItemY.Replace("%", "")))
            Catch ex As Exception
                CompareResult = ObjectCompare.Compare(ItemX, ItemY)
            End Try

        ElseIf IsDate(ItemX) AndAlso IsDate(ItemY) Then

            ' compare as dates
            Try
                ' IsDate and CDate both follow the current culture's date format.
                CompareResult = CDate(ItemX).CompareTo(CDate(ItemY))
            Catch ex As Exception

            End Try


        ElseIf ((ItemX.Length = 0) Or (ItemY.Length = 0)) Then

            ' if object is empty string
            ' string compare
            CompareResult = ObjectCompare.Compare(ItemX, ItemY)

        ElseIf IsNumeric(ItemX.Substring(0, 1)) AndAlso IsNumeric(ItemY.Substring(0, 1)) Then

            ' if strings start with numbers
            ' numeric compare
            Try
                If IsNumeric(ItemX) And IsNumeric(ItemY) Then
                    If CDbl(ItemX) <= CDbl(ItemY) Then
                        CompareResult = -1
                    Else
                        CompareResult = 1
                    End If
                Else
                    ' Text that starts with a digit is compared character by character here, so
                    ' "10 kg" sorts before "9 kg".
                    CompareResult = String.CompareOrdinal(ItemX, ItemY)
                End If

            Catch ex As Exception

            End Try


        Else

            ' string compare
            CompareResult = ObjectCompare.Compare(ItemX, ItemY)

        End If


        ' determine if an inverted search
        If mvarOrderOfSort = SortOrder.Ascending Then

            ' return the default return value
            Return CompareResult

        ElseIf mvarOrderOfSort = SortOrder.Descending Then

            ' invert the value returned by the object comparison
            Return (-CompareResult)

        Else

            ' return zero to indicate objects are equal
            Return 0

        End If

    End Function

    Public Property SortColumn() As Integer
        Get

            ' return the state of the property
            SortColumn = mvarColumnToSort

        End Get
        Set(ByVal value As Integer)

            ' update the state
            mvarColumnToSort = value

        End Set
    End Property

    Public Property Order() As SortOrder
        Get

            ' return the state of the property
            Order = mvarOrderOfSort

        End Get
        Set(ByVal value As SortOrder)

            ' update the state
            mvarOrderOfSort = value

        End Set
    End Property

    ''' <summary>
    ''' Sort() uses the list's ListViewItemSorter, so this instance must be set as that sorter.
    ''' </summary>
    Public Sub DoSort(ByVal ListView1 As ListView, ByVal ColNum As Integer)

        ' did the user select a column with the current sort setting
        If ColNum = SortColumn Then

            ' Clicking the same column flips the direction. From the initial state (column 0,
            ' None), a click on column 0 gives Ascending.
            If (Order = SortOrder.Ascending) Then
                Order = SortOrder.Descending
            Else
                Order = SortOrder.Ascending
            End If

        Else

            ' this is a new sort - make it ascending
            SortColumn = ColNum
            Order = SortOrder.Ascending

        End If

        'sort the list
        ListView1.BeginUpdate()
        ListView1.Sort()
        ListView1.EndUpdate()

    End Sub


End Class
