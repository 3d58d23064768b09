Imports LibYW7

''' <summary>
''' Where a character is used as a scene's viewpoint character.
''' </summary>
Public Module modViewpoints

    ''' <summary>The number of scenes whose viewpoint character is CharID.</summary>
    Public Function VPUsedCount(P As clsProject, CharID As Integer) As Integer
        Dim Count As Integer = 0
        For Each Sc As clsScene In P.Scenes
            If Sc.ViewPointID() = CharID Then Count += 1
        Next
        Return Count
    End Function

    Public Function IsViewpointSomewhere(P As clsProject, CharID As Integer) As Boolean
        Return VPUsedCount(P, CharID) > 0
    End Function

End Module
