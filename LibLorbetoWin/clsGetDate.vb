Imports LibLorbetoWin.Globals

''' <summary>
''' Asks for a date in frmGetDate. Callers take the zero OLE date (30/12/1899) as "cancelled".
''' </summary>
Public Class clsGetDate
    Public Function GetDate(Optional ByVal Title As String = "", Optional ByVal DefaultDate As Date = Nothing) As Date
        Using F As New frmGetDate(modGlobals.cDateSubs)
            Dim Result As Date = F.GetDate(Title, DefaultDate)
            If Result = Date.MinValue Then Return Date.FromOADate(0)
            Return Result
        End Using
    End Function
End Class
