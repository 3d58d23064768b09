Imports LibLorbetoControls
Imports Xunit

Public Class RichTextBoxUndoTests
    ' The scene editor's box is created on a form and gives its text back as RTF.
    <Fact>
    Public Sub Created_ReadRTF()
        Using F As New Form, T As New RichTextBoxUndo
            F.Controls.Add(T)
            F.Show()
            T.Text = "Hello"
            Dim Rtf As String = T.ReadRTF()
            Assert.StartsWith("{\rtf", Rtf)
            Assert.Contains("Hello", Rtf)
        End Using
    End Sub

    ' A find-and-replace records the deletion and the insertion; undo puts the old word back and
    ' redo replays both steps.
    <Fact>
    Public Sub Replace_UndoRedo()
        Using F As New Form, T As New RichTextBoxUndo
            F.Controls.Add(T)
            F.Show()
            T.Text = "Hello world"
            T.SelectionStart = 6
            T.SelectionLength = 5
            T.AddDeletedItem(6, "world")
            T.SelectedText = "there"
            T.AddInsertedItem(6, "there")
            Assert.Equal("Hello there", T.Text)
            T.Undo()
            Assert.Equal("Hello ", T.Text)
            T.Undo()
            Assert.Equal("Hello world", T.Text)
            Assert.False(T.CanUndo)
            Assert.True(T.CanRedo)
            T.Redo()
            T.Redo()
            Assert.Equal("Hello there", T.Text)
            Assert.False(T.CanRedo)
        End Using
    End Sub
End Class
