''' <summary>
''' Kinds of text edit, with None as the zero default value.
''' </summary>
Public Enum EditType
    None = 0
    Inserted = 1
    Deleted = 2
    Backspace = 3
End Enum
