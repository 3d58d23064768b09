Imports LibLorbeto
Imports LibLorbetoWin.Globals
Imports LibLorbetoControls.CustomControls
Imports LibYW7

Namespace MainFormSubs
    ''' <summary>
    ''' Cut and paste of chapters and scenes in the main window lists. A cut only marks the IDs;
    ''' they move when pasted, and Escape (ClearCut) forgets them.
    ''' </summary>
    Friend Module modMainCutPaste

        Public Enum CuttingWhat
            Scene = 0
            Chapter = 1
        End Enum

        ''' <summary>True while a cut is waiting to be pasted.</summary>
        Public Cutting As Boolean = False
        Public CurrentCut As CuttingWhat = CuttingWhat.Scene
        Private colCutIDs As New clsCollection(Of Integer)

        ''' <summary>
        ''' The IDs of the selected rows, in list order, indexed from 1. Each row's Key is the ID.
        ''' </summary>
        Private Function GetSelectedIDs(List As SJList) As clsCollection(Of Integer)
            Dim IDs As New clsCollection(Of Integer)
            For i As Integer = 0 To List.SelectedItems.Count - 1
                Dim ID As Integer
                If Integer.TryParse(List.SelectedItems.Item(i).Key, ID) AndAlso Not IDs.Contains(ID.ToString) Then
                    IDs.Add(ID, ID.ToString)
                End If
            Next
            Return IDs
        End Function

        Public Function GetSelectedSceneIDs(frm As frmMain) As clsCollection(Of Integer)
            Return GetSelectedIDs(frm.SJLScenes)
        End Function

        Public Function GetSelectedChapterIDs(frm As frmMain) As clsCollection(Of Integer)
            Return GetSelectedIDs(frm.SJLChapters)
        End Function

        Public Function GetSelectedNoteIDs(frm As frmMain) As clsCollection(Of Integer)
            Return GetSelectedIDs(frm.SJLProjectNotes)
        End Function

        Private Sub StartCut(What As CuttingWhat, IDs As clsCollection(Of Integer))
            colCutIDs = New clsCollection(Of Integer)
            For Each ID As Integer In IDs
                colCutIDs.Add(ID, ID.ToString)
            Next
            CurrentCut = What
            Cutting = colCutIDs.Count > 0
        End Sub

        Public Sub CutSceneIDs(frm As frmMain, IDs As clsCollection(Of Integer))
            StartCut(CuttingWhat.Scene, IDs)
            modMainDisplay.SceneListNeedsRefreshing = True
        End Sub

        Public Sub CutChapterIDs(frm As frmMain, IDs As clsCollection(Of Integer))
            StartCut(CuttingWhat.Chapter, IDs)
            modMainDisplay.ChapterListNeedsRefreshing = True
        End Sub

        ''' <summary>True when ID is waiting in a cut of the given kind.</summary>
        Public Function IsBeingCut(frm As frmMain, What As CuttingWhat, ID As Integer) As Boolean
            Return Cutting AndAlso CurrentCut = What AndAlso colCutIDs.Contains(ID.ToString)
        End Function

        Public Sub ClearCut(frm As frmMain)
            Cutting = False
            colCutIDs.Clear()
        End Sub

        ''' <summary>
        ''' Moves the cut scenes into chapter ChID, after the current scene when it is in that
        ''' chapter, otherwise at the end.
        ''' </summary>
        Public Sub PasteIDsToSceneList(frm As frmMain, P As clsProject, ChID As Integer)
            If Not Cutting OrElse CurrentCut <> CuttingWhat.Scene Then Exit Sub
            Try
                Dim cCh As clsChapter = P.ChapterByID(ChID)
                Dim AfterID As Integer = -1
                If cCh.ContainsSceneID(frm.CurrentScID) AndAlso Not colCutIDs.Contains(frm.CurrentScID.ToString) Then AfterID = frm.CurrentScID
                For Each ScID As Integer In colCutIDs
                    Dim OldCh As clsChapter = P.ChapterThatOwns(ScID)
                    If OldCh IsNot Nothing Then modChapterScenes.RemoveSceneFromChapterSKIPTRASH(P, OldCh, ScID, True)
                    If AfterID > 0 Then
                        modChapterScenes.AppendSceneAfterID(P, cCh, ScID, AfterID)
                    Else
                        modChapterScenes.AddSceneToChapter(P, cCh, ScID)
                    End If
                    modChapterScenes.SetBelongsTo(P, ChID, ScID)
                    AfterID = ScID
                Next
            Catch ex As Exception
                cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            End Try
            ClearCut(frm)
            modMainDisplay.ChapterListNeedsRefreshing = True
            modMainDisplay.SceneListNeedsRefill = True
            modMainDisplay.ProgressiveNeedsRecount = True
        End Sub

        ''' <summary>
        ''' Moves the cut chapters (with their scenes) to follow chapter InsertAfterChID, or to the
        ''' top of the list when it is -1.
        ''' </summary>
        Public Sub PasteIDsToChapterList(frm As frmMain, P As clsProject, InsertAfterChID As Integer)
            If Not Cutting OrElse CurrentCut <> CuttingWhat.Chapter Then Exit Sub
            Try
                If colCutIDs.Contains(InsertAfterChID.ToString) Then Exit Sub
                Dim AfterID As Integer = InsertAfterChID
                For Each ChID As Integer In colCutIDs
                    Dim cCh As clsChapter = P.ChapterByID(ChID)
                    P.Chapters.RemoveChapterByID(ChID)
                    If AfterID > 0 Then
                        P.Chapters.InsertChapterAfter(cCh, P.ChapterIndex(AfterID))
                    Else
                        P.Chapters.InsertChapterBefore(cCh, 1)
                    End If
                    AfterID = ChID
                Next
            Catch ex As Exception
                cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            End Try
            ClearCut(frm)
            modMainDisplay.ChapterListNeedsRefill = True
            modMainDisplay.ProgressiveNeedsRecount = True
        End Sub


        ''' <summary>
        ''' Adds the scenes of a package copied from another project (see ctxScenesToClipboard) to
        ''' the end of chapter ChID, with the characters, items and locations they use.
        ''' </summary>
        Public Sub PasteScenes(P As clsProject, ChID As Integer, Data As String, MergeTags As Boolean)
            Try
                For Each Sc As clsScene In PackagedScenes(P, Data, MergeTags).Values
                    P.AddSceneToProjectAndChapter(Sc, ChID)
                Next
            Catch ex As Exception
                cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            End Try
        End Sub

        ''' <summary>
        ''' Adds the chapters of a package copied from another project at the end, each with its
        ''' scenes in their order, and the characters, items and locations those use.
        ''' </summary>
        Public Sub PasteChapters(P As clsProject, Data As String, MergeTags As Boolean)
            Try
                Dim Scenes = PackagedScenes(P, Data, MergeTags)
                For Each Xml As String In PackagedRecords(Data, "CHAPTERS", clsChapter.CloseTag)
                    Dim Ch As New clsChapter
                    If Not Ch.CreateFromXML(Xml) Then Continue For
                    Dim OldScIDs As New List(Of Integer)
                    For Each ScID As Integer In Ch.SceneIDs
                        OldScIDs.Add(ScID)
                    Next
                    Ch.ClearScenes()
                    Ch.ID = 0
                    If Not P.AddChapter(Ch) Then Continue For
                    For Each ScID As Integer In OldScIDs
                        If Scenes.ContainsKey(ScID) Then P.AddSceneToProjectAndChapter(Scenes(ScID), Ch.ID)
                    Next
                Next
            Catch ex As Exception
                cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            End Try
        End Sub

        ''' <summary>
        ''' Adds the package's locations, items and characters, then reads its scenes (not yet
        ''' added, ID 0) with their links moved to the new records, keyed by their old scene ID.
        ''' </summary>
        Private Function PackagedScenes(P As clsProject, Data As String, MergeTags As Boolean) As Dictionary(Of Integer, clsScene)
            Dim LocIDs = PasteLinked(Data, "LOCATIONS", clsLocation.CloseTag, Function() New clsLocation, P.Locations, Function(R) P.AddLocation(R), MergeTags)
            Dim ItemIDs = PasteLinked(Data, "ITEMS", clsItem.CloseTag, Function() New clsItem, P.Items, Function(R) P.AddItem(R), MergeTags)
            Dim CharIDs = PasteLinked(Data, "CHARACTERS", clsCharacter.CloseTag, Function() New clsCharacter, P.Chars, Function(R) P.AddChar(R), MergeTags)
            Dim Scenes As New Dictionary(Of Integer, clsScene)
            For Each Xml As String In PackagedRecords(Data, "SCENES", clsScene.CloseTag)
                Dim Sc As New clsScene
                If Not Sc.CreateFromXML(Xml, P.LoadedProjectVersion) Then Continue For
                Dim OldChars As New List(Of Integer)(Sc.CharIDs.Cast(Of Integer))
                Dim OldLocs As New List(Of Integer)(Sc.LocIDs.Cast(Of Integer))
                Dim OldItems As New List(Of Integer)(Sc.ItemIDs.Cast(Of Integer))
                Sc.RemoveAllChar()
                Sc.RemoveAllLoc()
                Sc.RemoveAllItems()
                ' The first character stays first, so the viewpoint is kept.
                For Each ID As Integer In OldChars
                    If CharIDs.ContainsKey(ID) Then Sc.AddCharByID(CharIDs(ID))
                Next
                For Each ID As Integer In OldLocs
                    If LocIDs.ContainsKey(ID) Then Sc.AddLocationByID(LocIDs(ID))
                Next
                For Each ID As Integer In OldItems
                    If ItemIDs.ContainsKey(ID) Then Sc.AddItemByID(ItemIDs(ID))
                Next
                Scenes(Sc.ID) = Sc
                Sc.ID = 0
            Next
            Return Scenes
        End Function

        ''' <summary>
        ''' Adds each record of one list of the package under a new ID and returns old ID -> ID
        ''' here. With MergeTags a record whose short name (Title) is already held is dropped and
        ''' maps to the one held.
        ''' </summary>
        Private Function PasteLinked(Data As String, ListTag As String, CloseTag As String, NewRecord As Func(Of Object),
                                     Existing As IEnumerable, Add As Func(Of Object, Boolean), MergeTags As Boolean) As Dictionary(Of Integer, Integer)
            Dim IDs As New Dictionary(Of Integer, Integer)
            For Each Xml As String In PackagedRecords(Data, ListTag, CloseTag)
                Dim R As Object = NewRecord()
                If Not R.CreateFromXML(Xml) Then Continue For
                Dim OldID As Integer = R.ID
                If MergeTags Then
                    For Each Held As Object In Existing
                        If Held.Title = R.Title Then IDs(OldID) = Held.ID : Exit For
                    Next
                    If IDs.ContainsKey(OldID) Then Continue For
                End If
                R.ID = 0
                If Add(R) Then IDs(OldID) = R.ID
            Next
            Return IDs
        End Function

        ''' <summary>The XML of each record in one list block of the package, e.g. each SCENE of SCENES.</summary>
        Private Function PackagedRecords(Data As String, ListTag As String, CloseTag As String) As List(Of String)
            Dim Records As New List(Of String)
            Dim Items() As String = Nothing
            If cXML.ExtractXMLArray(Data, "<" & ListTag & ">", "</" & ListTag & ">", CloseTag, Items) Then
                For Each Xml As String In Items
                    If Xml.IndexOf(CloseTag.Replace("/", ""), StringComparison.OrdinalIgnoreCase) >= 0 Then Records.Add(Xml)
                Next
            End If
            Return Records
        End Function

    End Module
End Namespace
