Imports LibLorbeto
Imports Xunit

''' <summary>Key, ID and position rules of the 1-based clsCollection and the zero-based clsCollectionZB.</summary>
Public Class CoreCollectionTests
    <Fact>
    Public Sub OneBasedCollectionKeysIDsAndPositions()
        ' A new one-based collection reports LastIndex 0. The adds give five, keyless1, keyless2,
        ' then put "first" before position 1 and "after first" after position 1: first, after
        ' first, five, keyless1, keyless2. Several items may share the empty key.
        Dim C As New clsCollection(Of String)
        Assert.Equal(0, C.LastIndex)
        Assert.True(C.Add("five", "5"))
        Assert.True(C.Add("keyless1", ""))
        Assert.True(C.Add("keyless2", ""))
        Assert.True(C.Add("first", "a", 1))
        Assert.True(C.Add("after first", "b", Nothing, 1))
        ' A key already in use makes Add and AddUnique return False and changes nothing, so "six"
        ' becomes item 6.
        Assert.False(C.Add("dup", "a"))
        Assert.False(C.AddUnique("again", "5"))
        Assert.True(C.AddUnique("six", "6"))

        Assert.Equal(1, C.FirstIndex)
        Assert.Equal(6, C.LastIndex)
        Assert.Equal("first", C(1))
        Assert.Equal("after first", C.Item(2))
        ' ByID(5) finds "five", which sits at position 3, so an ID is not a position.
        Assert.Equal("five", C.ByID(5))
        Assert.Equal("five", C.ByKey("5"))
        Assert.True(C.ContainsID(6))
        Assert.False(C.ContainsKey(""))
        ' Position 0 and an unknown key throw instead of returning Nothing.
        Assert.Throws(Of Exception)(Function() C.Item(0))
        Assert.Throws(Of Exception)(Function() C.ByKey("zz"))

        ' The removal by key runs first and drops "first". Position 1 then holds "after first",
        ' which the numeric overload removes.
        C.Remove("a")
        C.Remove(1)
        Dim Items As New List(Of String)(C)
        Assert.Equal({"five", "keyless1", "keyless2", "six"}, Items.ToArray)
    End Sub

    <Fact>
    Public Sub SortsKeepEveryItemInOrder()
        Dim Cols As New clsCollections()
        ' Sorting ascending and then in reverse reorders all four items and loses none.
        Dim C As clsCollection(Of String) = Cols.ArrayToCollection({"pear", "apple", "fig", "kiwi"})
        Cols.SortSimpleCollection_DeletesKeys(C)
        Assert.Equal({"apple", "fig", "kiwi", "pear"}, New List(Of String)(C).ToArray)
        Cols.SortSimpleCollectionReverse_DeletesKeys(C)
        Assert.Equal({"pear", "kiwi", "fig", "apple"}, New List(Of String)(C).ToArray)
    End Sub

    <Fact>
    Public Sub ZeroBasedCollectionKeysAndPositions()
        ' An empty zero-based collection reports LastIndex -1. A position argument inserts before
        ' that index, and the fourth argument is the key to insert after. That gives a, b, c, c2,
        ' d, e.
        Dim Z As New clsCollectionZB(Of String)
        Assert.Equal(-1, Z.LastIndex)
        Assert.True(Z.Add("b", "kb"))
        Assert.True(Z.Add("d", ""))
        Assert.True(Z.Add("e", ""))
        Assert.True(Z.Add("a", "ka", 0))
        Assert.True(Z.Add("c", "kc", Nothing, "b"))
        Assert.True(Z.Add("c2", "", Nothing, "kc"))
        Assert.Equal("c2", Z(3))
        ' Removing position 3 drops c2. A duplicate key or an unknown after-key makes Add return
        ' False.
        Z.Remove(3)
        Assert.False(Z.Add("dup", "ka"))
        Assert.False(Z.Add("x", "kx", Nothing, "not there"))

        Assert.Equal(0, Z.FirstIndex)
        Assert.Equal(4, Z.LastIndex)
        Assert.Equal(5, Z.Count)
        Assert.Equal("a", Z(0))
        Assert.Equal("c", Z.Item(2))
        Assert.Equal(2, Z.IndexOfKey("kc"))
        Assert.Equal(-1, Z.IndexOfKey("zz"))
        Assert.Equal("b", Z.Item("kb"))
        Assert.Throws(Of Exception)(Function() Z.Item(5))

        ' Removing kb leaves a, c, d, e. Removing position 0 then drops a, and For Each yields the
        ' rest in position order.
        Z.Remove("kb")
        Z.Remove(0)
        Dim Items As New List(Of String)
        For Each s As String In Z
            Items.Add(s)
        Next
        Assert.Equal({"c", "d", "e"}, Items.ToArray)
    End Sub
End Class
