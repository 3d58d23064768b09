Imports LibLorbeto
Imports Xunit

Public Class ArrayTests
    ' The Gutenberg catalogue sorts its lines with cArray.SortStrings before it parses them.
    <Fact>
    Public Sub SortStrings_OrdersBinaryAscending()
        Dim Lines() As String = {"b", "B", "a", "10", "1"}
        Call New clsArray().SortStrings(Lines)
        Assert.Equal(New String() {"1", "10", "B", "a", "b"}, Lines)
    End Sub
End Class
