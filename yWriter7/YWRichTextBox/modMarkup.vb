Imports System.Drawing
Imports LibLorbetoWin.Globals

Namespace YWRichTextBox.Globals
    ''' <summary>
    ''' The editor's highlight colours, kept in the settings as HighlightColour1 to
    ''' HighlightColour6 (ARGB). Highlight N of the editor is entry N-1.
    ''' </summary>
    Public Module modMarkup

        Public ReadOnly DefaultHighlightColors As Color() = {Color.Yellow, Color.Aqua, Color.LightGreen, Color.Pink, Color.Orange, Color.Violet}

        Public Function HighlightColors() As Color()
            Dim Result(DefaultHighlightColors.Length - 1) As Color
            For i As Integer = 0 To Result.Length - 1
                Result(i) = Color.FromArgb(cSettings.sGet("HighlightColour" & (i + 1), DefaultHighlightColors(i).ToArgb))
            Next
            Return Result
        End Function

        Public Sub SetHighlightColor(Index As Integer, Colour As Color)
            cSettings.sSet("HighlightColour" & (Index + 1), Colour.ToArgb)
        End Sub

    End Module
End Namespace
