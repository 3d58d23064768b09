' Builds a word-frequency tally for a project by feeding the plain text of every scene not flagged
' Unused, chapter by chapter, into one shared collection that BreakAndHash fills.
Imports LibLorbeto
Imports LibLorbeto.Compat

Public Module modWordUsageCount

    Public Function ShowWordUsageCount(cProject As clsProject) As clsCollection(Of HashRec)
        Dim i As Integer
        Dim cScene As clsScene
        Dim cHash As clsCollection(Of HashRec)

        cHash = New clsCollection(Of HashRec)
        BusyMouse()

        Try

            'For each chapter in project...
            For Each cPart As clsChapter In modFilteredScenesChapters.AllChaptersUsedNoInfoType(cProject)
                'For each scene in chapter...
                For i = 1 To cPart.SceneCount
                    ' Positions in a chapter run from 1 to SceneCount and hold scene IDs, which
                    ' are resolved to scenes through the project.
                    cScene = cProject.SceneByID(cPart(i))
                    If cScene.Unused Then
                        'Do nothing
                    Else
                        modWordcount.BreakAndHash(cHash, cScene.PlainText)
                    End If
                Next i
            Next
            Return cHash

        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Module
