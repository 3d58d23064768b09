Imports LibLorbeto.SJFind
Imports LibLorbetoWin

''' <summary>
''' What a scene editor tells the main window (frmEditor.EditorDidSomething): the main window
''' reads DidWhat and the IDs, and casts to the event class for anything more.
''' </summary>
Public Module modEditorSubs

    Public Enum EditorDidWhat
        CreateNewScene
        EditDifferentScene
        Finished
        SettingsChanged
    End Enum

    Public Interface IEditorEvent
        ReadOnly Property DidWhat As EditorDidWhat
        ReadOnly Property ScID As Integer
        ReadOnly Property BelongsToChID As Integer
        ReadOnly Property InsertBeforeScID As Integer
        ReadOnly Property InsertAfterScID As Integer
    End Interface

    Public MustInherit Class EditorEvent
        Implements IEditorEvent

        Private ReadOnly mvarDidWhat As EditorDidWhat
        Private ReadOnly mvarScID As Integer

        Protected Sub New(DidWhat As EditorDidWhat, ScID As Integer)
            mvarDidWhat = DidWhat
            mvarScID = ScID
        End Sub

        Public ReadOnly Property DidWhat As EditorDidWhat Implements IEditorEvent.DidWhat
            Get
                Return mvarDidWhat
            End Get
        End Property

        Public ReadOnly Property ScID As Integer Implements IEditorEvent.ScID
            Get
                Return mvarScID
            End Get
        End Property

        Public Overridable ReadOnly Property BelongsToChID As Integer Implements IEditorEvent.BelongsToChID
            Get
                Return -1
            End Get
        End Property

        Public Overridable ReadOnly Property InsertBeforeScID As Integer Implements IEditorEvent.InsertBeforeScID
            Get
                Return -1
            End Get
        End Property

        Public Overridable ReadOnly Property InsertAfterScID As Integer Implements IEditorEvent.InsertAfterScID
            Get
                Return -1
            End Get
        End Property
    End Class

    ''' <summary>The editor changed shared settings; other open editors refresh theirs.</summary>
    Public Class EditorChangedSettingsEvent
        Inherits EditorEvent
        Public Sub New(ScID As Integer)
            MyBase.New(EditorDidWhat.SettingsChanged, ScID)
        End Sub
    End Class

    ''' <summary>The editor of ScID closed.</summary>
    Public Class EditorFinishedEvent
        Inherits EditorEvent
        Public Sub New(ScID As Integer)
            MyBase.New(EditorDidWhat.Finished, ScID)
        End Sub
    End Class

    ''' <summary>A new scene is wanted in chapter BelongsToChID, before or after a scene (-1 for none).</summary>
    Public Class EditorCreateSceneEvent
        Inherits EditorEvent
        Private ReadOnly mvarChID, mvarBefore, mvarAfter As Integer
        Public Sub New(BelongsToChID As Integer, InsertBeforeScID As Integer, InsertAfterScID As Integer)
            MyBase.New(EditorDidWhat.CreateNewScene, -1)
            mvarChID = BelongsToChID
            mvarBefore = InsertBeforeScID
            mvarAfter = InsertAfterScID
        End Sub
        Public Overrides ReadOnly Property BelongsToChID As Integer
            Get
                Return mvarChID
            End Get
        End Property
        Public Overrides ReadOnly Property InsertBeforeScID As Integer
            Get
                Return mvarBefore
            End Get
        End Property
        Public Overrides ReadOnly Property InsertAfterScID As Integer
            Get
                Return mvarAfter
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The editor closed to edit scene ScID instead, passing on its search state and, when set,
    ''' its window placement.
    ''' </summary>
    Public Class EditorSwitchedSceneEvent
        Inherits EditorEvent
        Public ReadOnly CurrentFind As FindOptions
        Public ReadOnly WindowParam As clsWinParam
        Public Sub New(ScID As Integer, CurrentFind As FindOptions, WindowParam As clsWinParam)
            MyBase.New(EditorDidWhat.EditDifferentScene, ScID)
            Me.CurrentFind = CurrentFind
            Me.WindowParam = WindowParam
        End Sub
        Public ReadOnly Property WinParamSet As Boolean
            Get
                Return WindowParam IsNot Nothing
            End Get
        End Property
    End Class

End Module
