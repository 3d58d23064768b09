Imports LibYW7

''' <summary>
''' Opens the chapter dialog. Its previous/next buttons save and close it, then the neighbouring
''' chapter is opened in turn. Returns True when the last dialog shown was saved (OK).
''' </summary>
Public Module modEditChapter

    Public Function EditChapter(P As clsProject, ChID As Integer, WhichTab As Integer) As Boolean
        Dim Result As Boolean = False
        Dim NextChID As Integer = ChID
        Do While NextChID > 0
            Dim GoToIndex As Integer = -1
            Using frm As New frmEditChapter(P, NextChID)
                AddHandler frm.NextChapter, Sub(CurrentID As Integer) GoToIndex = P.ChapterIndex(CurrentID) + 1
                AddHandler frm.PrevChapter, Sub(CurrentID As Integer) GoToIndex = P.ChapterIndex(CurrentID) - 1
                frm.TabControl1.SelectTab(WhichTab)
                Result = frm.ShowDialog() = DialogResult.OK
            End Using
            NextChID = -1
            If GoToIndex >= 1 AndAlso GoToIndex <= P.ChapterCount Then NextChID = P.ChapterByIndex(GoToIndex).ID
        Loop
        Return Result
    End Function

End Module
