' Drag-and-drop between the editor's scene lists adds characters, locations and items to the scene
' being edited, or removes them from it. Starting a drag in one list records in DraggingWhat the
' record kind that the opposite list will accept, and stores the dragged rows with DragHandler.
' Each DragDrop handler refuses a drop whose kind does not match. Otherwise it passes the rows to
' HandleRecordsDrop for the current scene only and then resets DraggingWhat to NotSet.
' HandleDragDrop applies the same add/remove mapping directly to the scene, using the keys
' selected in the dragged list.
Imports LibYW7
Imports LibLorbetoWin.Globals
Imports yWriter7.YWSubs

Partial Class frmEditor
        Inherits System.Windows.Forms.Form

    Public Delegate Sub PickThemeEventHandler()
    Public Delegate Sub EditorDidSomethingEventHandler(E As EditorEvent)

    ''' <summary>
    ''' None is 0, so it is the default value of an unset field of this type.
    ''' </summary>
    Private Enum eWindowStyle
        None = 0
        Maximised = 1
        MaximisedWithMargins = 2
    End Enum
    ''' <summary>
    ''' Each ItemDrag handler sets this, and each accepted drop clears it. Plain kinds (Character,
    ''' Location, Item) mark rows leaving a used list, and Link kinds mark rows coming from an
    ''' all-records list. A drop while it holds NotSet matches no list and is refused.
    ''' </summary>
    Private DraggingWhat As eRecord

    ''' <summary>
    ''' FromListType names the kind being dragged, and a change happens only when sender is the
    ''' matching target list. For example, CharacterLink keys dropped on ListCharUsed are added to
    ''' scene LocalScID, and Character keys dropped on ListCharAll are removed from it. The change
    ''' event fires once after the loop.
    ''' </summary>
    Private Sub HandleDragDrop(ByVal sender As Object, ByVal e As DragEventArgs, ByVal FromListType As eRecord)
        Try
            Dim ListTo As LibLorbetoControls.CustomControls.SJList = CType(sender, LibLorbetoControls.CustomControls.SJList)
            Dim p1 As Point = CType(ListTo, Control).PointToClient(Cursor.Position)
            Dim RowAt As LibLorbetoControls.CustomControls.clsRow = ListTo.GetItemAt(p1.Y)
            Dim DragList As New LibLorbetoControls.CustomControls.SJList
            ' The dragged list is read back from the drag data by its own type; the New instance
            ' above only supplies that type.
            DragList = CType(e.Data.GetData(DragList.GetType), LibLorbetoControls.CustomControls.SJList)

            Dim scene As clsScene = cProject.SceneByID(LocalScID)
            ListTo.DeselectAll()

            Dim keys() As String = DragList.SelectedKeys
            ' With no selection in the source list, nothing changes and no change event is raised.
            If keys Is Nothing Then Return

            ' Each key is converted to an Integer record ID. A non-numeric key throws, so the
            ' change event and source deselection are skipped, although keys handled before it are
            ' already applied.
            For iKey As Integer = keys.Length - 1 To 0 Step -1
                Select Case FromListType
                    Case eRecord.Location
                        If ListTo.Equals(ListLocAll) Then
                            scene.RemoveLocationByID(CType(keys(iKey), Integer))
                        End If
                    Case eRecord.Character
                        If ListTo.Equals(ListCharAll) Then
                            scene.RemoveCharByID(CType((keys(iKey)), Integer))
                            ' Only character changes call FindVPInCombo; location and item changes
                            ' do not.
                            FindVPInCombo()
                        End If
                    Case eRecord.Item
                        If ListTo.Equals(ListItemsAll) Then
                            scene.RemoveItemByID(CType((keys(iKey)), Integer))
                        End If
                    Case eRecord.LocationLink
                        If ListTo.Equals(ListLocUsed) Then
                            scene.AddLocationByID(CType(keys(iKey), Integer))
                        End If
                    Case eRecord.CharacterLink
                        If ListTo.Equals(ListCharUsed) Then
                            scene.AddCharByID(CType(keys(iKey), Integer))
                            FindVPInCombo()
                        End If
                    Case eRecord.ItemLink
                        If ListTo.Equals(ListItemsUsed) Then
                            scene.AddItemByID(CType(keys(iKey), Integer))
                        End If

                    ' FromListType is the same for every key, so an unknown kind is caught on the
                    ' first key and exits before anything is changed or signalled.
                    Case Else
                        cLog.AddAction("Unrecognised drag operation")
                        Exit Sub
                End Select

            Next

            scene.TriggerChangedEvent()

            DragList.DeselectAll(True)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    Private Sub txtMain_Invalidated(sender As Object, e As System.Windows.Forms.InvalidateEventArgs)
    End Sub

    Private Sub mnuHelp_Click(sender As Object, e As EventArgs) Handles mnuHelp.Click
    End Sub

    ''' <summary>
    ''' HandleRecordsDrop takes a collection of scene IDs, so wrapping LocalScID alone limits each
    ''' drop to the scene being edited.
    ''' </summary>
    Private Function MakeSceneIDCollection() As LibLorbeto.clsCollection(Of Integer)
        Dim CollSIDs As New LibLorbeto.clsCollection(Of Integer)
        CollSIDs.Add(LocalScID)
        Return CollSIDs
    End Function
#Region "List Drag-Drop"

    Private Sub ListCharUsed_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles ListCharUsed.DragDrop
        If DraggingWhat <> eRecord.CharacterLink Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If
        ' Rows arrive here from the all-characters list. The action passed is AddChar with a Copy
        ' effect, not the drag kind itself.
        HandleRecordsDrop(DragHandler, sender, e, DragDropEffects.Copy, Nothing, MakeSceneIDCollection, cProject, eRecord.AddChar)

        DraggingWhat = eRecord.NotSet
    End Sub

    Private Sub ListCharAll_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles ListCharAll.DragDrop
        If DraggingWhat <> eRecord.Character Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If
        ' Here DraggingWhat, which the check above guarantees is Character, is passed as the
        ' action with a Move effect. The used-list handlers instead pass an Add kind.
        HandleRecordsDrop(DragHandler, sender, e, DragDropEffects.Move, Nothing, MakeSceneIDCollection, cProject, DraggingWhat)
        DraggingWhat = eRecord.NotSet
    End Sub

    Private Sub ListItemsAll_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles ListItemsAll.DragDrop
        If DraggingWhat <> eRecord.Item Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If
        HandleRecordsDrop(DragHandler, sender, e, DragDropEffects.Move, Nothing, MakeSceneIDCollection, cProject, DraggingWhat)
        DraggingWhat = eRecord.NotSet
    End Sub

    Private Sub ListLocAll_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles ListLocAll.DragDrop
        If DraggingWhat <> eRecord.Location Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If
        HandleRecordsDrop(DragHandler, sender, e, DragDropEffects.Move, Nothing, MakeSceneIDCollection, cProject, DraggingWhat)
        DraggingWhat = eRecord.NotSet
    End Sub


    Private Sub ListItemsUsed_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles ListItemsUsed.DragDrop
        If DraggingWhat <> eRecord.ItemLink Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If
        HandleRecordsDrop(DragHandler, sender, e, DragDropEffects.Copy, Nothing, MakeSceneIDCollection, cProject, eRecord.AddItem)
        DraggingWhat = eRecord.NotSet
    End Sub

    Private Sub ListLocUsed_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles ListLocUsed.DragDrop
        If DraggingWhat <> eRecord.LocationLink Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If
        HandleRecordsDrop(DragHandler, sender, e, DragDropEffects.Copy, Nothing, MakeSceneIDCollection, cProject, eRecord.AddLoc)

        DraggingWhat = eRecord.NotSet
    End Sub

    Private Sub ListCharUsed_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles ListCharUsed.DragEnter
        ' A drag of the wrong kind shows the no-drop cursor as soon as it enters this list. A
        ' matching drag leaves the effect unchanged.
        If DraggingWhat <> eRecord.CharacterLink Then e.Effect = DragDropEffects.None
    End Sub


    ''' <summary>
    ''' CharacterLink is the only kind ListCharUsed accepts. DragHandler keeps this list's rows for
    ''' the drop handler to read.
    ''' </summary>
    Private Sub ListCharAll_ItemDrag(ByVal sender As Object, ByVal e As DragEventArgs) Handles ListCharAll.ItemDrag
        DraggingWhat = eRecord.CharacterLink
        DragHandler.StoreDraggingRows(CType(sender, LibLorbetoControls.CustomControls.SJList))
    End Sub

    Private Sub ListItemsAll_ItemDrag(ByVal sender As Object, ByVal e As DragEventArgs) Handles ListItemsAll.ItemDrag
        DraggingWhat = eRecord.ItemLink
        DragHandler.StoreDraggingRows(CType(sender, LibLorbetoControls.CustomControls.SJList))
    End Sub

    Private Sub ListItemsUsed_ItemDrag(ByVal sender As Object, ByVal e As DragEventArgs) Handles ListItemsUsed.ItemDrag
        ' Each used-list drag records the plain kind, which only the matching all-records list
        ' accepts.
        DraggingWhat = eRecord.Item
        DragHandler.StoreDraggingRows(CType(sender, LibLorbetoControls.CustomControls.SJList))
    End Sub

    Private Sub ListLocAll_ItemDrag(ByVal sender As Object, ByVal e As DragEventArgs) Handles ListLocAll.ItemDrag
        DraggingWhat = eRecord.LocationLink
        DragHandler.StoreDraggingRows(CType(sender, LibLorbetoControls.CustomControls.SJList))
    End Sub

    Private Sub ListLocUsed_ItemDrag(ByVal sender As Object, ByVal e As DragEventArgs) Handles ListLocUsed.ItemDrag
        DraggingWhat = eRecord.Location
        DragHandler.StoreDraggingRows(CType(sender, LibLorbetoControls.CustomControls.SJList))
    End Sub

    Private Sub ListCharUsed_ItemDrag(ByVal sender As Object, ByVal e As DragEventArgs) Handles ListCharUsed.ItemDrag
        DraggingWhat = eRecord.Character
        DragHandler.StoreDraggingRows(CType(sender, LibLorbetoControls.CustomControls.SJList))
    End Sub


#End Region

    Private Sub tsmHighlight_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmHighlight.Click


    End Sub

#Region "Listboxes Double Click"

#End Region

    Private Sub frmEditor_MouseClick(sender As Object, e As MouseEventArgs) Handles MyBase.MouseClick
    End Sub

    Private Sub tsbInsertImage_Click(sender As Object, e As EventArgs) Handles tsbInsertImage.Click
        Try
            ' This replaces the selected text in txtMain, or inserts at the caret when nothing is
            ' selected, with a centred image tag wrapped in HTM markers. The file name and alt
            ' text are fixed literals, and any exception is ignored.
            txtMain.SelectedText = "<HTM <center><img src=""imagefile.jpg"" alt=""image"" /></center> /HTM>"

        Catch ex As Exception
        End Try
    End Sub

End Class
