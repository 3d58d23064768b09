Imports LibLorbetoWin
Imports Xunit

Public Class ListViewSortTests
    ' A click on a column of numbers sorts them by value, thousands separators included.
    <Fact>
    Public Sub DoSort_SortsNumbersWithThousandsSeparatorsByValue()
        Using F As New Form, L As New ListView With {.View = View.Details}
            F.Controls.Add(L)
            F.Show()
            Dim Sorter As New clsListViewSort
            L.ListViewItemSorter = Sorter
            For Each Count As String In {"1,200", "300", "25"}
                L.Items.Add("word").SubItems.Add(Count)
            Next
            Sorter.DoSort(L, 1)
            Assert.Equal({"25", "300", "1,200"}, L.Items.Cast(Of ListViewItem).Select(Function(I) I.SubItems(1).Text))
        End Using
    End Sub
End Class
