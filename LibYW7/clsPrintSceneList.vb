' Produces a table listing the scenes of each picked chapter, one row per scene. The chapter's
' short title appears only on its first printed row, and each row carries the scene number and
' title, plus the scene's tags in a third column when PrintSceneListWithTags is set. Unused
' chapters and scenes are skipped unless WithUnused is set. A project with no chapters returns
' silently, and if no row was written an exception is thrown instead of showing the report.
' Finally restores the normal cursor on every exit, including the early return that happens before
' BusyMouse.
Option Strict Off
Option Explicit On


Imports System.Collections.Generic

Imports LibLorbeto


Public Class clsPrintSceneList
    Implements IReport
    Private cProject As clsProject

    Property ReportName As String = "yWriter Report" Implements IReport.ReportName

    Public Sub New(ProjectClass As clsProject)
        cProject = ProjectClass
        ReportName = "Scene List from " & cProject.Title
    End Sub

    Sub Print(cOpts As clsPickOpts) Implements IReport.Print
        If cOpts.ReportFile.Length = 0 Then
            Globals.modGlobals.cLog.Add("Report filename not specified in " & System.Reflection.MethodBase.GetCurrentMethod().Name)
            Throw New System.Exception("Report filename not specified in " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End If

        Dim RepName As String = cOpts.ReportFile

        '--------------------------------------------------------
        Dim colChIDs As clsCollection(Of Integer) = cOpts.colPickedChIDs
        '--------------------------------------------------------

        Dim ScCount As Integer
        Dim ChapterFirstRowDone As Boolean
        Dim RowDone As Boolean


        Try
            If cProject.ChapterCount = 0 Then
                Exit Sub
            End If


            Compat.BusyMouse()
            Dim RptTitle As String = ReportName
            ' The title suffix only labels the report; the tag column itself is added per row
            ' further down.
            If cOpts.PrintSceneListWithTags Then
                RptTitle = RptTitle & " (with tags)"
            End If
            Dim Rpt As New clsReport(RptTitle)
            Rpt.AddTitle()
            Rpt.AddBR(2)


            Rpt.OpenTable("cellpadding=5")

            For Each VarID As Integer In colChIDs
                Dim ThisChapter As clsChapter = cProject.Chapters.ChapterByID(VarID)
                If cOpts.WithUnused Or ThisChapter.Unused = False Then

                    Dim colScenes As clsCollection(Of clsScene) = cProject.ScenesInChapter(VarID, False, cOpts.Tags)
                    ' Reset for each chapter, so the short title lands on the first row actually
                    ' printed for that chapter, even when earlier scenes were skipped.
                    ChapterFirstRowDone = False
                    ' ScCount counts every scene in the filtered list, including skipped unused
                    ' ones, so printed numbers can have gaps. If scene 1 is unused and WithUnused
                    ' is off, the first row is numbered 2).
                    For ScCount = 1 To colScenes.Count
                        Dim ThisScene As clsScene = colScenes.Item(ScCount)
                        If cOpts.WithUnused Or ThisScene.Unused = False Then
                            Rpt.OpenRow()
                            If Not ChapterFirstRowDone Then
                                Rpt.AddCell(ThisChapter.ShortTitle, "width=10%")
                                ChapterFirstRowDone = True
                            Else
                                Rpt.AddCell("")
                            End If
                            Rpt.OpenCell()
                            Rpt.AddText("<B>" & ScCount & ")</B> ", True) 'scene number
                            Rpt.AddText(ThisScene.Title & "<br />", True) 'scene title
                            Rpt.CloseCell()
                            If cOpts.PrintSceneListWithTags Then
                                Rpt.OpenCell()
                                Rpt.AddText(ThisScene.Tags, True)
                                Rpt.CloseCell()
                            End If

                            Rpt.CloseRow()
                            ' RowDone stays set once any chapter prints a row, and decides at the
                            ' end whether the report is shown.
                            RowDone = True
                        End If
                    Next
                End If

            Next
            Rpt.CloseCell()
            Rpt.CloseRow()
            Rpt.CloseTable()


            Rpt.AddFooter(Compat.App.Title)
            If RowDone Then
                Rpt.CreateAndShow(RepName)
                RaiseEvent PrintProgress("Printing Complete")
            Else
                ' This exception is rethrown by the Catch below, and the footer has already been
                ' added to a report that is never shown.
                Throw New System.Exception("There are no scenes to print")
            End If

        Catch ex As Exception
            Throw ex
        Finally
            Compat.NormalMouse()
        End Try
    End Sub

    Event PrintProgress(ProgressString As String) Implements IReport.PrintProgress

End Class
