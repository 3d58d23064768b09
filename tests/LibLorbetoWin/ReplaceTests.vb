Imports LibLorbeto.SJFind
Imports LibLorbetoControls
Imports LibLorbetoWin
Imports Xunit

Public Class ReplaceTests
    ' The find dialog's Replace and Replace All options, as it makes them, reach the replace
    ' routines and the editor's forward-search branch under the names those read.
    <Fact>
    Public Sub FindDialogOptions_ReplaceOneThenAll()
        Using F As New Form, T As New RichTextBoxUndo
            F.Controls.Add(T)
            F.Show()
            T.Text = "the barn and the barn"
            Dim Finder As New clsFind
            Dim One As New FindOptions With {.EnteredSearchString = "barn", .ReplaceWith = "stable", .FindType = FindType.ReplaceOne, .Direction = SearchDirection.sdForwards}
            Assert.Equal(SearchDirection.Down, One.Direction)
            Finder.SetupSearch(One, True)
            Finder.SetText(T.Text)
            T.Select(Finder.Find(True), 4)
            Assert.True(modDoReplace.DoReplace(Nothing, Finder, T, One))
            Assert.Equal("the stable and the barn", T.Text)

            Dim All As New FindOptions With {.EnteredSearchString = "the", .ReplaceWith = "a", .WholeWord = True, .FindType = FindType.ReplaceAll, .Direction = SearchDirection.sdBackwards}
            Assert.True(modDoReplace.DoReplaceAll(Nothing, Finder, T, All))
            Assert.Equal("a stable and a barn", T.Text)
        End Using
    End Sub
End Class
