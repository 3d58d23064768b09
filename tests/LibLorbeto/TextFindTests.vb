Imports LibLorbeto.SJFind
Imports Xunit

Public Class TextFindTests
    Private Const Text As String = "The cat sat. Cat food, category cat."

    Private Function Finder(Search As String, Sensitive As Boolean, WholeWord As Boolean) As clsFind
        Dim F As New clsFind
        F.SetupSearch(New FindOptions With {.EnteredSearchString = Search, .Sensitive = Sensitive, .WholeWord = WholeWord, .Direction = SearchDirection.Down}, True)
        F.SetText(Text)
        Return F
    End Function

    ' The editor's F3 goes on from the caret; a selected match is not found again.
    <Fact>
    Public Sub Find_ForwardAndBackwardWithCaseAndWholeWord()
        Dim F As clsFind = Finder("cat", False, True)
        Assert.Equal(4, F.Find(True))
        F.SetStartFrom(4)
        Assert.Equal(13, F.Find(False))
        Assert.Equal("Cat", F.MatchValue)
        Assert.Equal(32, F.Find(False))
        Assert.Equal(-1, F.Find(False))

        F.CurrentFind.Direction = SearchDirection.Up
        F.SetStartFrom(32)
        Assert.Equal(13, F.Find(False))
        Assert.Equal(4, F.Find(False))
        Assert.Equal(-1, F.Find(False))

        ' Case-sensitive and not whole word: "cat" inside "category" counts, "Cat" does not.
        F = Finder("cat", True, False)
        Dim Hits As New List(Of Integer)
        Dim P As Integer = F.Find(True)
        While P <> -1
            Hits.Add(P)
            P = F.Find(False)
        End While
        Assert.Equal(New Integer() {4, 23, 32}, Hits.ToArray())
    End Sub

    ' Replace all walks the matches the way the find dialog does and rewrites each one.
    <Fact>
    Public Sub Find_ReplaceAllWholeWords()
        Dim F As clsFind = Finder("cat", False, True)
        Dim Result As String = Text
        Dim Matches As New List(Of Integer)
        Dim P As Integer = F.Find(True)
        While P <> -1
            Assert.Equal(P, F.LastMatchLocation)
            Matches.Insert(0, P)
            P = F.Find(False)
        End While
        For Each M In Matches
            Result = Result.Remove(M, 3).Insert(M, "dog")
        Next
        Assert.Equal("The dog sat. dog food, category dog.", Result)
    End Sub
End Class
