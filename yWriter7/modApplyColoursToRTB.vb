Imports System.Drawing
Imports LibLorbeto

''' <summary>
''' Colours the text of each match (start and length in the box's Text) in a rich text box.
''' </summary>
Public Module modApplyColoursToRTB

    Public Sub ApplyColourToRTB(RTB As RichTextBox, Matches As clsCollection(Of clsTextMatch), Colour As Color)
        If Matches Is Nothing OrElse Matches.Count = 0 Then Exit Sub
        ' The caret and selection are put back afterwards, so colouring does not move them.
        Dim SelStart As Integer = RTB.SelectionStart
        Dim SelLength As Integer = RTB.SelectionLength
        For Each Match As clsTextMatch In Matches
            RTB.Select(Match.Loc, Match.Len)
            RTB.SelectionColor = Colour
        Next
        RTB.Select(SelStart, SelLength)
    End Sub

End Module
