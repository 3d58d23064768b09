''' <summary>
''' Asks for a time of day in frmGetTime. Cancelling gives the zero OLE date (30/12/1899 00:00).
''' </summary>
Public Class clsGetTime
    Public Function GetTime(ByVal DefaultTime As Date, ByVal WithSeconds As Boolean, ByVal Title As String) As Date
        Using F As New frmGetTime
            If WithSeconds Then F.SetupForHHMMSS() Else F.SetupForHHMM()
            F.SetDefaultTime(DefaultTime)
            If Title <> "" Then F.Text = Title
            If F.ShowDialog() = DialogResult.OK Then Return F.EnteredTime
            Return Date.FromOADate(0)
        End Using
    End Function
End Class
