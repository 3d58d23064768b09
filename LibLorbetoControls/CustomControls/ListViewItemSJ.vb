' Gives the row type a second name and adds no members of its own.
Namespace CustomControls
Public Class ListViewItemSJ
    Inherits clsRow

End Class

End Namespace
