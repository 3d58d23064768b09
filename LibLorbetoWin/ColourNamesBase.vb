''' <summary>
''' Shared string keys that name each themed colour role: menu, text, control, form and field
''' colours, plus selected-row colours for focused and unfocused rows. Each field's initial value is
''' its own name.
''' </summary>
Public Class ColourNamesBase
    'descriptive names for colours
    Public Shared MenuFG As String = "MenuFG"
    Public Shared MenuBG As String = "MenuBG"
    Public Shared TextFG As String = "TextFG"
    Public Shared ControlBG As String = "ControlBG"
    Public Shared FormBG As String = "FormBG"
    Public Shared FieldBG As String = "FieldBG"
    Public Shared SelectedRowBG As String = "SelectedRowBG"
    Public Shared SelectedRowFG As String = "SelectedRowFG"
    Public Shared SelectedRowUnfocusedBG As String = "SelectedRowUnfocusedBG"
    Public Shared SelectedRowUnfocusedFG As String = "SelectedRowUnfocusedFG"

End Class
