''' <summary>
''' Describes a change to a project as an update object holding what happened, which kind of record,
''' which record ID, and a Handled flag for receivers. The abstract base only holds these four
''' properties; each subclass is a constructor that presets them for one common case, and the
''' chapter and scene cases build on the generic changed case. Closed, SavedAll and ChangedAll leave
''' ID at its default of 0, and Handled starts False in every case.
''' </summary>
Public MustInherit Class ProjectUpdate
    Implements IProjectUpdate
    Public Property DidWhat As eDidWhat Implements IProjectUpdate.DidWhat
    Public Property ToWhat As eRecord Implements IProjectUpdate.ToWhat
    Public Property ID As Integer Implements IProjectUpdate.ID
    Public Property Handled As Boolean Implements IProjectUpdate.Handled
End Class

Public Class ProjectUpdateClosed
    Inherits ProjectUpdate
    Public Sub New(ClosedWhat As eRecord)
        Me.DidWhat = eDidWhat.Closed
        Me.ToWhat = ClosedWhat
    End Sub
End Class
Public Class ProjectUpdateCustom
    Inherits ProjectUpdate
    ''' <summary>
    ''' Sets all three fields from the caller, for combinations the other subclasses do not preset.
    ''' </summary>
    Public Sub New(UpdatedWhat As eRecord, UpdatedHow As eDidWhat, UpdatedID As Integer)
        Me.ID = UpdatedID
        Me.DidWhat = UpdatedHow
        Me.ToWhat = UpdatedWhat
    End Sub
End Class
Public Class ProjectUpdateChanged
    Inherits ProjectUpdate
    Public Sub New(ChangedWhat As eRecord, SavedID As Integer)
        Me.DidWhat = eDidWhat.Changed
        Me.ToWhat = ChangedWhat
        Me.ID = SavedID
    End Sub
End Class
Public Class ProjectUpdateSaved
    Inherits ProjectUpdate
    Public Sub New(SavedWhat As eRecord, SavedID As Integer)
        Me.DidWhat = eDidWhat.Saved
        Me.ToWhat = SavedWhat
        Me.ID = SavedID
    End Sub
End Class
''' <summary>
''' Same action as ProjectUpdateSaved but with ID 0, for a save that covers a whole record kind
''' rather than one record.
''' </summary>
Public Class ProjectUpdateSavedAll
    Inherits ProjectUpdate
    Public Sub New(SavedWhat As eRecord)
        Me.DidWhat = eDidWhat.Saved
        Me.ToWhat = SavedWhat
    End Sub
End Class
Public Class ProjectUpdateAdded
    Inherits ProjectUpdate
    Public Sub New(AddedWhat As eRecord, SavedID As Integer)
        Me.DidWhat = eDidWhat.Added
        Me.ToWhat = AddedWhat
        Me.ID = SavedID
    End Sub
End Class
Public Class ProjectUpdateRemoved
    Inherits ProjectUpdate
    Public Sub New(RemovedWhat As eRecord, SavedID As Integer)
        Me.DidWhat = eDidWhat.Removed
        Me.ToWhat = RemovedWhat
        Me.ID = SavedID
    End Sub
End Class
Public Class ProjectUpdateChangedAll
    Inherits ProjectUpdate
    Public Sub New(ChangedWhat As eRecord)
        Me.ToWhat = ChangedWhat
        Me.DidWhat = eDidWhat.Changed
    End Sub
End Class
Public Class ProjectUpdateChangedChapter
    Inherits ProjectUpdateChanged
    ''' <summary>
    ''' Fixes the record kind to chapter and passes the ID through to the changed case; the scene
    ''' variant below does the same for scenes.
    ''' </summary>
    Public Sub New(ChID As Integer)
        MyBase.New(eRecord.eChapter, ChID)
    End Sub
End Class
Public Class ProjectUpdateChangedScene
    Inherits ProjectUpdateChanged
    Public Sub New(ScID As Integer)
        MyBase.New(eRecord.eScene, ScID)
    End Sub
End Class
