' Prints a summary table of the picked chapters' scenes with chapter, viewpoint, title, word count
' and status, through clsReport. Print applies three optional filters from clsPickOpts: unused
' scenes and chapters, a single viewpoint character, and a tag filter. Each active filter is
' stated in a centered line under the title. Rows follow the order of the picked chapter IDs and
' the scene positions within each chapter, with "Day" separator rows when the scene day number
' rises. Errors are logged rather than rethrown.
Imports LibLorbeto
Imports LibLorbeto.Compat
Imports LibLorbeto.Globals

Public Class clsPrintSummary
  Implements IReport

  Private cProject As clsProject

  Public Property ReportName As String Implements IReport.ReportName
  Public Event PrintProgress As IReport.PrintProgressEventHandler Implements IReport.PrintProgress

  Public Sub New(ProjectClass As clsProject)
    ReportName = "yWriter Report"
    cProject = ProjectClass
    ReportName = "Summary of " & cProject.Title
  End Sub

  Public Sub Print(ByVal cOpts As clsPickOpts) Implements IReport.Print

    Dim strReportFilename As String = cOpts.ReportFile
    Dim colChaps As clsCollection(Of Integer) = cOpts.colPickedChIDs
    Dim I As Integer
    Dim cChapter As clsChapter
    Dim cViewPt As clsCharacter
    Dim cSc As clsScene
    ' Starts at 1, so no Day separator appears before day-1 scenes.
    Dim lngLastDay As Integer = 1
    Dim cRpt As clsReport
    Dim strLastChapterName As String
    Dim ChID As Integer

    Try

      If cProject.ChapterCount = 0 Then Exit Sub

      cRpt = New clsReport(Me.ReportName)
      strLastChapterName = ""

      Call cSubs.BusyMouse()

      cRpt.AddTitle()

      If Not cOpts.WithUnused Then cRpt.AddCentered("Does not include any scenes or chapters marked as 'Unused'")
      ' A VPID of zero or less means no viewpoint filter, and the same rule is applied to each
      ' scene further down.
      If cOpts.VPID > 0 Then cRpt.AddCentered("Only includes scenes with '" & cProject.CharByID(cOpts.VPID).Title & "' as viewpoint character")
      If cOpts.Tags.Trim <> "" Then cRpt.AddCentered("Only includes scenes tagged with '" & cOpts.Tags & "'")


      cRpt.AddBR(2)
      cRpt.OpenTable("cellpadding=2")

      cRpt.OpenRow()
      cRpt.AddCell(cRpt.Bold(cLang.GetTranslation("Chapter")), "valign=top")
      cRpt.AddCell(cRpt.Bold(cLang.GetTranslation("Viewpoint")), "valign=top")
      cRpt.AddCell(cRpt.Bold(cLang.GetTranslation("Title")), "valign=top")
      cRpt.AddCell(cRpt.Bold(cLang.GetTranslation("Wordcount")), "valign=top")
      cRpt.CloseRow()

      For Each ChID In colChaps
        cChapter = cProject.ChapterByID(ChID)

        If cOpts.WithUnused Or Not cChapter.Unused Then

          ' A chapter with no scenes at all still gets a row so it stays visible. A chapter whose
          ' scenes are all filtered out gets no row.
          If cChapter.SceneCount = 0 Then
            cRpt.OpenRow()
            cRpt.AddCell(cChapter.ShortTitle, "maxwidth=20%")
            cRpt.AddCell("(No scenes)", "colspan=3")
            cRpt.CloseRow()
          End If

          For I = 1 To cChapter.SceneCount
            cSc = cProject.SceneByChIDAndIndex(cChapter.ID, I)

            If cOpts.WithUnused Or Not cSc.Unused Then
              If cOpts.VPID <= 0 Or cOpts.VPID = cSc.ViewPointID Then
                If cOpts.Tags.Trim = "" Or cSc.PassesTagFilter(cOpts.Tags) Then
                  ' A separator is written only when the day exceeds the highest day seen so far
                  ' in the whole report. For example, days 1, 2, 2, 1, 3 give separators before
                  ' the first 2 and before the 3, and none for the later 1.
                  If cSc.Day_Renamed > lngLastDay Then
                    cRpt.OpenRow()
                    cRpt.AddCell(cRpt.Bold("Day " & cSc.Day_Renamed))
                    cRpt.AddCell("<hr><br />&nbsp;", "colspan=3")
                    cRpt.CloseRow()
                    lngLastDay = cSc.Day_Renamed
                  End If
                  cRpt.OpenRow()
                  cViewPt = cProject.CharByID(cSc.ViewPointID)
                  ' The chapter column is filled only on the first printed row of each chapter;
                  ' later rows get a non-breaking space.
                  If strLastChapterName = cChapter.Title Then
                    cRpt.AddCell("&nbsp;")
                  Else
                    cRpt.AddCell(cChapter.ShortTitle, "maxwidth=20% valign='top'")
                    strLastChapterName = cChapter.Title
                  End If
                  cRpt.AddCell("Sc " & I & "<br /><I>" & cViewPt.Title & "</i>", "valign='top'")
                  cRpt.AddCell(cSc.Title & "<br />&nbsp;")
                  cRpt.AddCell(cSc.Wordcount & "<br /><i>" & StatusNames(cSc.Status) & "</i>", "align=right valign='top'")
                  cRpt.CloseRow()
                End If
              End If
            End If
          Next

          ' The blank spacer row depends on the chapter's scene count, not on how many of its rows
          ' passed the filters.
          If cChapter.SceneCount > 0 Then
            cRpt.OpenRow()
            cRpt.AddCell("&nbsp;", "colspan=4")
            cRpt.CloseRow()
          End If
        End If

      Next

      Call cSubs.NormalMouse()

      cRpt.CloseTable()

      cRpt.AddFooter(App.Title)

      cRpt.CreateAndShow(strReportFilename)

      RaiseEvent PrintProgress("Printing Complete")

    Catch ex As Exception
      cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
    End Try
  End Sub

End Class
