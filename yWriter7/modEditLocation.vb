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

    ''' <summary>
    ''' Opens the list of locations to add, edit and delete them; AllowSwitching shows the buttons
    ''' that switch the list to characters, items or locations.
    ''' </summary>
    Public Sub AddEditLocations(P As clsProject, AllowSwitching As Boolean)
        Using frm As New frmListRecords(P, eRecord.Locations)
            frm.ShowDialog(AllowSwitching, eRecord.Locations)
        End Using
    End Sub

End Module
