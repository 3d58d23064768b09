' Lays out scene index cards two to a row in an outer table, each card being a bordered inner
' table that holds the chapter title, scene position, scene title, word count and description.
' Chapters are taken in colPickedChIDs order, and scenes come from ScenesInChapter filtered by
' cOpts.Tags. Unused chapters and scenes are skipped unless WithUnused is set. ColCount carries
' across chapters, so cards flow continuously and a chapter can begin in the right-hand column.
' After every fifth completed row the table is closed, a page break is added and a new table is
' opened.
Option Strict Off
Option Explicit On


Imports System.Text
Imports LibLorbeto

Public Class clsPrintSceneIndexCards
    Implements IReport
    Private cProject As clsProject

    Property ReportName As String = "yWriter Report" Implements IReport.ReportName

    Public Sub New(ProjectClass As clsProject)
        cProject = ProjectClass
        ReportName = cProject.Title & " by " & cProject.AuthorName & " - Scene Cards."
    End Sub


    Sub Print(cOpts As clsPickOpts) Implements IReport.Print
        ' The missing-filename check runs before the busy cursor is set, so this failure leaves
        ' the cursor untouched.
        If cOpts.ReportFile.Length = 0 Then
            Globals.modGlobals.cLog.Add("Report filename not specified in " & System.Reflection.MethodBase.GetCurrentMethod().Name)
            Throw New System.Exception("Report filename not specified in " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End If

        Dim RepName As String = cOpts.ReportFile

        '--------------------------------------------------------
        Dim colChIDs As clsCollection(Of Integer) = cOpts.colPickedChIDs
        '--------------------------------------------------------

        Compat.BusyMouse()
        Try
            Dim Rpt As New clsReport(ReportName)

            Rpt.AddTitle()

            Rpt.AddBR(2)

            ' The border is set to 1 and then immediately to 0, so the outer layout table is
            ' borderless and only the inner card tables draw borders.
            Rpt.SetTableBorder(1)
            Rpt.SetTableBorder(0)
            Rpt.OpenTable("cellpadding=5")

            Dim ChCount As Integer
            Dim ScCount As Integer
            Dim ColCount As Integer
            Dim RowCount As Integer
            Dim drtext As StringBuilder = New StringBuilder()
            For Each VarID As Integer In colChIDs
                Dim ThisChapter As clsChapter = cProject.Chapters.ChapterByID(VarID)


                If cOpts.WithUnused Or ThisChapter.Unused = False Then

                    '---------------

                    Dim colScenes As clsCollection(Of clsScene) = cProject.ScenesInChapter(VarID, False, cOpts.Tags)

                    ' The card's number comes from ThisChapter.SceneIndex rather than from
                    ' ScCount, the counter of this tag-filtered loop.
                    For ScCount = 1 To colScenes.Count

                        Dim ThisScene As clsScene = colScenes.Item(ScCount)
                        If cOpts.WithUnused Or ThisScene.Unused = False Then
                            If ColCount = 0 Then
                                Rpt.OpenRow()
                            End If

                            ' Setting Length to 0 empties the builder so it can be reused for each
                            ' card.
                            drtext.Length = 0

                            ' The card heading is the chapter title, the scene's position within
                            ' that chapter, the scene title and the word count.
                            drtext.Append(ThisChapter.Title & "." & ThisChapter.SceneIndex(ThisScene.ID) & ") ")
                            drtext.Append(ThisScene.Title.Trim & " ")
                            drtext.Append("(" & ThisScene.Wordcount & " words)<br>---<br>")
                            drtext.Append(ThisScene.DescText.Trim())
                            Rpt.AddRawHTML("<td width='50%' height='150' valign='top'>" &
                                           "<table border='1' width='100%' cellpadding='5' height='100%'>" &
                                           "<tr height='100%'>" &
                                           "<td height='100%' valign='top'>" & drtext.ToString & "</td>" &
                                           "</tr>" &
                                           "</table>" &
                                           "</td>")

                            If ColCount = 1 Then
                                Rpt.CloseRow()

                                '------------------
                                RowCount = RowCount + 1
                                ' RowCount counts completed two-card rows, so each page holds five
                                ' rows, or ten cards. Card 10 closes row 5 and triggers the break,
                                ' and card 11 starts the new table.
                                If RowCount > 4 Then
                                    RowCount = 0
                                    Rpt.CloseTable()
                                    Rpt.PageBreak()
                                    Rpt.OpenTable("cellpadding=5")
                                End If
                                '------------------
                            End If

                            ' ColCount toggles between 0 and 1: a row opens at 0 and closes at 1.
                            ColCount += 1
                            If ColCount >= 2 Then
                                ColCount = 0
                            End If
                        End If
                    Next
                    '---------------

                End If

            Next
            ' This closes the table opened at the start or after the last page break. The report
            ' is shown even when no card was printed.
            Rpt.CloseTable()

            Rpt.AddFooter(Compat.App.Title)
            Rpt.CreateAndShow(cOpts.ReportFile)

            RaiseEvent PrintProgress("Printing Complete")

        Catch ex As Exception
            Throw ex
        Finally

            Compat.NormalMouse()
        End Try
    End Sub

    Event PrintProgress(ProgressString As String) Implements IReport.PrintProgress
End Class
