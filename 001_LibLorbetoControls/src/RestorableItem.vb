''' <summary>
''' One undo/redo record: the kind of edit, the character position it applies at, and the text
''' involved.
''' </summary>
Public Structure RestorableItem
    Public Property EditType As EditType

    Public Property Position As Integer

    Public Property Text As String
    Public Overrides Function ToString() As String
        Return "Position: " & Position & " Action: " & EditType.ToString() & " Text: [" & Text & "]"
    End Function
End Structure
