' Holds a clsMatch alongside two integer IDs, ScID and ChID.
Imports LibLorbeto.SJFind
Imports LibLorbetoWin.Globals

Public Class clsMatchWithIDs
    Public M As clsMatch
    Public ScID As Integer
    Public ChID As Integer
End Class
