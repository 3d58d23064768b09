Imports LibLorbeto.Globals

''' <summary>
''' Writes every used scene of the used chapters to its own text file in Export\Scenes, named by
''' chapter and scene number and title, e.g. "02-01 Arrival.txt".
''' </summary>
Public Class clsExportIndividualScenesToText

    Public Sub ExportToText(P As clsProject)
        Dim Folder As String = IO.Path.Combine(P.ExportFolder, "Scenes")
        cFile.MkMissingDir(Folder)
        Dim ChNum As Integer = 0
        For Each Ch As clsChapter In P.ChaptersAsList
            If Not Ch.RegularChapter Then Continue For
            ChNum += 1
            For i As Integer = 1 To Ch.SceneCount
                Dim Sc As clsScene = P.SceneByID(Ch.SceneIDByIndex(i))
                If Sc.Unused Then Continue For
                Dim Name As String = Format(ChNum, "00") & "-" & Format(i, "00") & " " & cFile.CleanStringF(Sc.Title).Trim
                cFile.WriteUnicodeForced(IO.Path.Combine(Folder, Name.Trim & ".txt"), Sc.PlainText)
            Next
        Next
        cFile.RunFile(Folder)
    End Sub
End Class
