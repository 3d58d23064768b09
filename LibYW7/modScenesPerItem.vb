' Recounts how many used scenes in used chapters reference each item. Counts are zeroed first, so
' repeated calls don't add up, and errors are logged rather than raised.
Imports LibLorbeto.Globals

Public Module modScenesPerItem
    Public Sub UpdateScenesPerItem(cProject As clsProject)
        Dim intItemNum As Integer
        Dim cItem As clsItem
        Dim cSc As clsScene
        Dim i As Integer

        Try
            Call LibLorbeto.Compat.cSubs.BusyMouse()

            'Reset all counts to zero
            For Each cItem In cProject.Items
                cItem.SceneCount = 0
            Next cItem

            For Each cSc In cProject.Scenes
                If cSc.Unused = True Then
                    'Then scene is unused, don't count
                ElseIf cProject.ChapterByID(cSc.BelongsToChID).Unused = True Then
                    'Chapter unused, don't count
                Else
                    ' A scene that lists the same item twice adds two to that item's count.
                    For i = 1 To cSc.ItemCount
                        intItemNum = cSc.ItemIDByIndex(i)
                        'Add one to the count
                        cProject.ItemByID(intItemNum).SceneCount = cProject.ItemByID(intItemNum).SceneCount + 1
                    Next i
                End If
            Next cSc

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub
End Module
