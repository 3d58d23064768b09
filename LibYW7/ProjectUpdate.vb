''' <summary>
''' Base for update notices: holds the action done, the record kind, its ID, and whether a receiver
''' has handled it.
''' </summary>
Public MustInherit Class ProjectUpdate
    Implements IProjectUpdate

    Public Property DidWhat As eDidWhat Implements IProjectUpdate.DidWhat
    Public Property ToWhat As eRecord Implements IProjectUpdate.ToWhat
    Public Property ID As Integer Implements IProjectUpdate.ID
    Public Property Handled As Boolean Implements IProjectUpdate.Handled

End Class
