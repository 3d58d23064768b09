Imports LibYW7

''' <summary>
''' Opens the item dialog. EditItem returns True when the user saved (OK).
''' </summary>
Public Module modEditItem

    Public Function EditItem(P As clsProject, ItemID As Integer, WhichTab As Integer) As Boolean
        Using frm As New frmEditItem(P, ItemID, WhichTab)
            Return frm.ShowDialog() = DialogResult.OK
        End Using
    End Function

    ''' <summary>
    ''' Adds an item and opens it; a cancelled dialog removes the new item again.
    ''' </summary>
    Public Function AddNewItem(P As clsProject, Invisible As Boolean) As Boolean
        Dim NewID As Integer = P.AddNewItem(Invisible)
        If EditItem(P, NewID, 0) Then Return True
        P.DeleteItemByID(NewID)
        Return False
    End Function

    ''' <summary>
    ''' Opens the list of items to add, edit and delete them; AllowSwitching shows the buttons
    ''' that switch the list to characters, items or locations.
    ''' </summary>
    Public Sub AddEditItems(P As clsProject, AllowSwitching As Boolean)
        Using frm As New frmListRecords(P, eRecord.Items)
            frm.ShowDialog(AllowSwitching, eRecord.Items)
        End Using
    End Sub

End Module
