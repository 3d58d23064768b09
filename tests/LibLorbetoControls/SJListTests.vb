Imports LibLorbetoControls.CustomControls
Imports Xunit

Public Class SJListTests
    Private Shared Function ShownList(F As Form) As SJList
        Dim L As New SJList With {.Dock = DockStyle.Fill}
        F.Controls.Add(L)
        F.Show()
        Return L
    End Function

    Private Shared Function RowKeys(L As SJList) As String()
        Return Enumerable.Range(0, L.Count).Select(Function(I) L.Items(I).Key).ToArray()
    End Function

    ' The main window's lists: a header, keyed rows with more columns, a sort on a number column,
    ' then a row picked by key.
    <Fact>
    Public Sub Rows_AddSortAndSelect()
        Using F As New Form
            Dim L As SJList = ShownList(F)
            L.SetHeader("Title", "Words")
            L.Add("3", "Charlie", "9")
            L.Add("1", "alpha", "100")
            L.Add("2", "Bravo", "10")
            L.SetupSort(1, SortOrder.Ascending)
            L.DrawGrid()
            Assert.Equal(New String() {"3", "2", "1"}, RowKeys(L))
            L.SetupSort(0, SortOrder.Descending)
            L.DrawGrid()
            Assert.Equal(New String() {"3", "2", "1"}, RowKeys(L))
            L.SetupSort(0, SortOrder.Ascending)
            L.DrawGrid()
            Assert.Equal(New String() {"1", "2", "3"}, RowKeys(L))
            L.FocusRowByKey("2")
            Assert.Equal(New String() {"2"}, L.SelectedKeys())
            Assert.Same(L.Items("2"), L.FocusedRow)
        End Using
    End Sub

    ' Rows without a key are found by position when deleted.
    <Fact>
    Public Sub DeleteRow_WithoutKey()
        Using F As New Form
            Dim L As SJList = ShownList(F)
            Dim First As clsRow = L.Add("first")
            L.Add("second")
            Assert.True(L.DeleteRow(First))
            Assert.Equal(1, L.Count)
            Assert.Equal("second", L.Items(0).Text)
        End Using
    End Sub

    ' Bringing a far row into view moves the vertical scrollbar, and the body is drawn from there.
    <Fact>
    Public Sub EnsureVisible_ScrollsToRow()
        Using F As New Form With {.ClientSize = New Size(300, 200)}
            Dim L As SJList = ShownList(F)
            For I As Integer = 0 To 59
                L.Add(CStr(I), "Row " & I)
            Next
            L.DrawGrid()
            Assert.Equal(0, L.TopItem().Index)
            L.EnsureVisible(50)
            Assert.InRange(L.TopItem().Index, 30, 50)
        End Using
    End Sub

    ' Word counts with a thousands separator sort by their whole value, and one value written two
    ' ways compares as equal.
    <Fact>
    Public Sub Sort_NumbersWithSeparators()
        Using F As New Form
            Dim L As SJList = ShownList(F)
            L.SetHeader("Words")
            L.Add("a", "1,200")
            L.Add("b", "900")
            L.Add("c", "10")
            L.Add("d", "10.0")
            L.SetupSort(0, SortOrder.Ascending)
            L.DrawGrid()
            Assert.Equal(New String() {"b", "a"}, RowKeys(L).Skip(2).ToArray())
            Assert.Equal(0, New clsRowComparer().Compare(L.Items("c"), L.Items("d")))
        End Using
    End Sub

    ' A stored top row is put back: the body is drawn from that row.
    <Fact>
    Public Sub MakeTop_ScrollsToRow()
        Using F As New Form With {.ClientSize = New Size(300, 200)}
            Dim L As SJList = ShownList(F)
            For I As Integer = 0 To 59
                L.Add(CStr(I), "Row " & I)
            Next
            L.DrawGrid()
            L.MakeTop(40)
            Assert.Equal(40, L.TopItem().Index)
        End Using
    End Sub

    ' A click on the header is no click on a row: the selection stays as it was.
    <Fact>
    Public Sub HeaderClick_KeepsSelection()
        Using F As New Form
            Dim L As SJList = ShownList(F)
            L.SetHeader("Title")
            L.Add("1", "alpha")
            L.Add("2", "Bravo")
            L.DrawGrid()
            L.FocusRowByKey("2")
            Dim Click As New MouseEventArgs(MouseButtons.Left, 1, 5, 3, 0)
            For Each Handler As String In {"PicDisplay_MouseDown", "PicDisplay_MouseUp"}
                GetType(SJList).GetMethod(Handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(L, {L, Click})
            Next
            Assert.Equal(New String() {"2"}, L.SelectedKeys())
        End Using
    End Sub

    ' The list's rows are kept with lower-cased keys; a row whose key has capitals is still found
    ' when it is removed.
    <Fact>
    Public Sub GridRows_Remove_KeyWithCapitals()
        Dim Rows As New clsGridRows
        Dim R As New clsRow("first", "AB")
        Rows.Add(R)
        Assert.True(Rows.Remove(R))
        Assert.Equal(0, Rows.Count)
    End Sub

    ' Removing a row by position, or a keyless row, renumbers the rows after it.
    <Fact>
    Public Sub GridRows_Remove_Renumbers()
        Dim Rows As New clsGridRows
        Dim A As New clsRow("a"), B As New clsRow("b"), C As New clsRow("c")
        Rows.Add(A)
        Rows.Add(B)
        Rows.Add(C)
        Assert.True(Rows.Remove(0))
        Assert.Equal(1, C.Index)
        Assert.True(Rows.Remove(B))
        Assert.Equal(0, C.Index)
    End Sub
End Class
