Imports LibLorbeto.Globals

''' <summary>
''' Counts, for each location, the scenes that use it (as modScenesPerItem does for items).
''' </summary>
Public Class clsScenesPerLocation

    ''' <summary>
    ''' Unused scenes and scenes of unused chapters are not counted. Errors are logged, not raised.
    ''' </summary>
    Public Sub UpdateScenesPerLocation(cProject As clsProject)
        Try
            For Each cLoc As clsLocation In cProject.Locations
                cLoc.SceneCount = 0
            Next cLoc

            For Each cSc As clsScene In cProject.Scenes
                If cSc.Unused Then Continue For
                If cProject.ChapterByID(cSc.BelongsToChID).Unused Then Continue For
                For i As Integer = 1 To cSc.LocationCount
                    Dim cLoc As clsLocation = cProject.LocationByID(cSc.LocationIDByIndex(i))
                    cLoc.SceneCount += 1
                Next i
            Next cSc

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub
End Class
