''' <summary>
''' Interface to implement to be used as a message when
''' a project gets updated through upgrade.
''' </summary>
Public Interface IProjectUpdate
    ''' <summary>
    ''' Pairs an eDidWhat action with the eRecord kind it applied to.
    ''' </summary>
    Property DidWhat As eDidWhat
    Property ToWhat As eRecord
    Property ID As Integer
    Property Handled As Boolean
End Interface
