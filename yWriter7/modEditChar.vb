Imports LibYW7

''' <summary>
''' Opens the character dialog. EditChar returns True when the user saved (OK), False when the
''' dialog was cancelled.
''' </summary>
Public Module modEditChar

    Public Function EditChar(P As clsProject, CharID As Integer, WhichTab As Integer) As Boolean
        Using frm As New frmEditCharacter(P, CharID, WhichTab)
            Return frm.ShowDialog() = DialogResult.OK
        End Using
    End Function

    ''' <summary>
    ''' Adds a character and opens it; a cancelled dialog removes the new character again.
    ''' </summary>
    Public Function AddNewChar(P As clsProject) As Boolean
        Dim NewID As Integer = P.AddNewChar()
        If EditChar(P, NewID, 0) Then Return True
        P.DeleteCharByID(NewID)
        Return False
    End Function

    ''' <summary>
    ''' Opens the list of characters to add, edit and delete them; AllowSwitching shows the buttons
    ''' that switch the list to characters, items or locations.
    ''' </summary>
    Public Sub AddEditChars(P As clsProject, AllowSwitching As Boolean)
        Using frm As New frmListRecords(P, eRecord.Characters)
            frm.ShowDialog(AllowSwitching, eRecord.Characters)
        End Using
    End Sub

End Module
