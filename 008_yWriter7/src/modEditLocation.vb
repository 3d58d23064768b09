Imports LibYW7

''' <summary>
''' Opens the location dialog. EditLocation returns True when the user saved (OK).
''' </summary>
Public Module modEditLocation

    Public Function EditLocation(P As clsProject, LocID As Integer, WhichTab As Integer) As Boolean
        Using frm As New frmEditLocation(P, LocID, WhichTab)
            Return frm.ShowDialog() = DialogResult.OK
        End Using
    End Function

    ''' <summary>
    ''' Adds a location and opens it; a cancelled dialog removes the new location again.
    ''' </summary>
    Public Function AddNewLocation(P As clsProject, Invisible As Boolean) As Boolean
        Dim NewID As Integer = P.AddNewLocation(Invisible)
        If EditLocation(P, NewID, 0) Then Return True
        P.DeleteLocationByID(NewID)
        Return False
    End Function

End Module
