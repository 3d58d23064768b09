Imports LibLorbetoControls
Imports Xunit

Public Class RichTextBoxUndoTests
    ' Feeds key-down and character messages through the box's own message handler, as typing does.
    Private Class TypedBox
        Inherits RichTextBoxUndo
        Public Sub Type(Text As String)
            For Each C As Char In Text
                Dim K As Keys = If(C = " "c, Keys.Space, CType(AscW(Char.ToUpper(C)), Keys))
                WndProc(Message.Create(Handle, &H100, New IntPtr(K), IntPtr.Zero))
                WndProc(Message.Create(Handle, &H102, New IntPtr(AscW(C)), IntPtr.Zero))
            Next
        End Sub
        Public Sub Press(K As Keys)
            WndProc(Message.Create(Handle, &H100, New IntPtr(K), IntPtr.Zero))
        End Sub
    End Class

    ' Typing closes a run at each space, so undo takes back a word, the space, then the first word.
    <Fact>
    Public Sub Typing_UndoesByRun()
        Using F As New Form, T As New TypedBox
            F.Controls.Add(T)
            F.Show()
            T.Type("abc def")
            Assert.Equal("abc def", T.Text)
            T.Undo()
            Assert.Equal("abc ", T.Text)
            T.Undo()
            Assert.Equal("abc", T.Text)
            T.Undo()
            Assert.Equal("", T.Text)
            Assert.False(T.CanUndo)
        End Using
    End Sub

    ' A run closed by moving away keeps its text: a space typed elsewhere later undoes only
    ' itself, and the next undo takes back just the earlier word.
    <Fact>
    Public Sub SpaceAfterMove_UndoKeepsText()
        Using F As New Form, T As New TypedBox
            F.Controls.Add(T)
            F.Show()
            T.Text = "xyz"
            T.SelectionStart = 0
            T.Type("ab")
            T.Press(Keys.End)
            T.SelectionStart = T.TextLength
            T.Type(" ")
            Assert.Equal("abxyz ", T.Text)
            T.Undo()
            T.Undo()
            Assert.Equal("xyz", T.Text)
        End Using
    End Sub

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

    ' The editor sets its box's RTF from the RTF it reads (spacing, colours, spelling); the text
    ' must not grow a line each time.
    <Fact>
    Public Sub RtfRoundTrip_KeepsText()
        Using F As New Form, T As New RichTextBoxUndo
            F.Controls.Add(T)
            F.Show()
            T.Rtf = T.Rtf
            Assert.Equal("", T.Text)
            T.Text = "abc"
            T.Rtf = T.Rtf
            T.Rtf = T.Rtf
            Assert.Equal("abc", T.Text)
        End Using
    End Sub

    ' Undo puts deleted text back at its place even while other text is selected, and overwrites
    ' none of it.
    <Fact>
    Public Sub UndoDelete_WithSelection_KeepsText()
        Using F As New Form, T As New RichTextBoxUndo
            F.Controls.Add(T)
            F.Show()
            T.Text = "Hello world again"
            T.SelectionStart = 5
            T.SelectionLength = 6
            T.AddDeletedItem(5, " world")
            T.SelectedText = ""
            T.SelectionStart = 0
            T.SelectionLength = 3
            T.Undo()
            Assert.Equal("Hello world again", T.Text)
        End Using
    End Sub
End Class
