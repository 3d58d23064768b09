''' <summary>
''' Declares two enumerations: the kinds of edit an undo item records, and tab styles.
''' </summary>
Public Enum EditType
    None
    Inserted
    Deleted
    Backspace
End Enum
Public Enum TabStyle
    None
    [Default]
    VisualStudio
    Rounded
    Angled
    Chrome
    IE8
    VS2010
End Enum
