''' <summary>
''' No ID is set, so it stays 0.
''' </summary>
Public Class ProjectUpdateClosed
    Inherits ProjectUpdate

    Public Sub New(ClosedWhat As eRecord)
        DidWhat = eDidWhat.Closed
        ToWhat = ClosedWhat
    End Sub

End Class
Public Class ProjectUpdateCustom
    Inherits ProjectUpdate
    'This is a catch-all, for use when there's IAction errors that need to be reported
    'to the user.

    Public Sub New(UpdatedWhat As eRecord, UpdatedHow As eDidWhat, UpdatedID As Integer)
        Me.ID = UpdatedID
        Me.DidWhat = UpdatedHow
        Me.ToWhat = UpdatedWhat
    End Sub
End Class
''' <summary>
''' ID is the record the local change applies to.
''' </summary>
Public Class ProjectUpdateChanged
    Inherits ProjectUpdate
    'Change is a local-update only, the underlying YWProject has NOT had its
    'values updated.  This is to cope with the majority of cases where changes
    'are made to a local record, and THEN there's a 'complete with no save changed'
    'to push that cpy of the record back into uhe YWProject.

    Public Sub New(ChangedWhat As eRecord, SavedID As Integer)
        DidWhat = eDidWhat.Changed
        ToWhat = ChangedWhat
        Me.ID = SavedID
    End Sub
End Class
Public Class ProjectUpdateSaved
    Inherits ProjectUpdate

    Public Sub New(SavedWhat As eRecord, SavedID As Integer)
        DidWhat = eDidWhat.Saved
        ToWhat = SavedWhat
        Me.ID = SavedID
    End Sub
End Class
''' <summary>
''' This is a Saved notice for a whole record type, and its ID stays 0.
''' </summary>
Public Class ProjectUpdateSavedAll
    Inherits ProjectUpdate
    Public Sub New(SavedWhat As eRecord)
        DidWhat = eDidWhat.Saved
        ToWhat = SavedWhat
    End Sub
End Class
Public Class ProjectUpdateAdded
    Inherits ProjectUpdate
    Public Sub New(AddedWhat As eRecord, SavedID As Integer)
        DidWhat = eDidWhat.Added
        ToWhat = AddedWhat
        Me.ID = SavedID
    End Sub
End Class
Public Class ProjectUpdateRemoved

    Inherits ProjectUpdate

    Public Sub New(RemovedWhat As eRecord, SavedID As Integer)
        DidWhat = eDidWhat.Removed
        ToWhat = RemovedWhat
        Me.ID = SavedID
    End Sub
End Class

''' <summary>
''' This is a Changed notice for a whole record type, and its ID stays 0.
''' </summary>
Public Class ProjectUpdateChangedAll
    Inherits ProjectUpdate

    Public Sub New(ChangedWhat As eRecord)
        ToWhat = ChangedWhat
        DidWhat = eDidWhat.Changed
    End Sub
End Class
''' <summary>
''' Shorthand for a Changed notice on the chapter with this ID.
''' </summary>
Public Class ProjectUpdateChangedChapter
    Inherits ProjectUpdateChanged

    Public Sub New(ChID As Integer)
        MyBase.New(eRecord.eChapter, ChID)
    End Sub

End Class
''' <summary>
''' Shorthand for a Changed notice on the scene with this ID.
''' </summary>
Public Class ProjectUpdateChangedScene
    Inherits ProjectUpdateChanged

    Public Sub New(ScID As Integer)
        MyBase.New(eRecord.eScene, ScID)
    End Sub

End Class
