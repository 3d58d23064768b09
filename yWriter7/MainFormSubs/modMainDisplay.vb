Imports LibLorbeto
Imports LibYW7

Namespace MainFormSubs
    ''' <summary>
    ''' What the main window must redraw on its next batch update (frmMain.BatchUpdate): project
    ''' changes are queued in colUpdateQ and turned into these flags, which TurnOffAll clears.
    ''' </summary>
    Public Module modMainDisplay

        ''' <summary>While set, project changes are not queued for the main window.</summary>
        Public IgnoreProjectEvents As Boolean = False

        Public colUpdateQ As New clsCollection(Of ProjectUpdate)

        Public ChapterListNeedsRefill As Boolean
        Public ChapterListNeedsRefreshing As Boolean
        Public SceneListNeedsRefill As Boolean
        Public SceneListNeedsRefreshing As Boolean
        Public NoteListNeedsRefill As Boolean
        Public CharListNeedsRefill As Boolean
        Public ItemListNeedsRefill As Boolean
        Public LocListNeedsRefill As Boolean
        Public ProgressiveNeedsRecount As Boolean
        Public ProgressiveNeedsRefreshing As Boolean
        Public CurrentChapterNeedsRefresh As Boolean
        Public CurrentSceneNeedsRefresh As Boolean
        Public SceneTabsNeedRefresh As Boolean

        ''' <summary>Clears every redraw flag once a batch has been handled.</summary>
        Public Sub TurnOffAll()
            ChapterListNeedsRefill = False
            ChapterListNeedsRefreshing = False
            SceneListNeedsRefill = False
            SceneListNeedsRefreshing = False
            NoteListNeedsRefill = False
            CharListNeedsRefill = False
            ItemListNeedsRefill = False
            LocListNeedsRefill = False
            ProgressiveNeedsRecount = False
            ProgressiveNeedsRefreshing = False
            CurrentChapterNeedsRefresh = False
            CurrentSceneNeedsRefresh = False
            SceneTabsNeedRefresh = False
        End Sub

    End Module
End Namespace
