' Lists the scenes that pass a filter on each tag chosen in the options, in story order, as a
' bordered table shown through clsReport. Tags come from cOpts.colTags, not from the project, and
' appear in the order given. Each tag gets a bold heading, then one "(short chapter title) | scene
' title" row per matching scene, or a single placeholder row when no scene matches. Any exception
' is rethrown to the caller.
Imports LibLorbeto
Imports LibLorbeto.Compat

Public Class clsPrintScenesPerTag
  Implements IReport

  Private cProject As clsProject

  Public Property ReportName As String Implements IReport.ReportName
  Public Event PrintProgress As IReport.PrintProgressEventHandler Implements IReport.PrintProgress

  Public Sub New(ProjectClass As clsProject)
    ReportName = "yWriter Report"
    cProject = ProjectClass
    ReportName = "Scenes per Tag"
  End Sub

  Public Sub Print(ByVal cOpts As clsPickOpts) Implements IReport.Print

    Dim strReportFilename As String = cOpts.ReportFile
    Dim colTags As clsCollection(Of String) = cOpts.colTags
    Dim colSceneIDsInOrder As clsCollection(Of Integer)

    Try

      Dim cReport As clsReport
      Dim cScene As clsScene
      Dim cChapter As clsChapter
      Dim intcount As Integer
      Dim SceneID As Integer
      Dim TagMatch As String

      Call cSubs.BusyMouse()

      cReport = New clsReport(Me.ReportName)

      cReport.AddTitle()
      cReport.AddCentered(cProject.Title & " by " & cProject.AuthorName)
      cReport.AddBR(2)
      cReport.SetTableBorder(1)
      cReport.OpenTable("cellpadding=5")

      'create a collection of all Scene IDs
      colSceneIDsInOrder = ModFilteredScenesChapters.SceneIDsInOrder(cProject, False)

      For Each TagMatch In colTags
        intcount = 0

        cReport.OpenRow()
        cReport.AddCell(cReport.Bold(TagMatch), "colspan=2 align=left")
        cReport.CloseRow()

        'order scenes in order
        colSceneIDsInOrder = ModFilteredScenesChapters.SceneIDsInOrder(cProject, False)
        For Each SceneID In colSceneIDsInOrder
          cScene = cProject.SceneByID(SceneID)

          ' The chapter is looked up for every scene before the tag test, so each scene's owning
          ' chapter must resolve even when the scene does not match.
          cChapter = cProject.ChapterByID(cScene.BelongsToChID)

          If cScene.PassesTagFilter(TagMatch) Then
            intcount = intcount + 1

            cReport.OpenRow()
            cReport.AddCell("(" & cChapter.ShortTitle & ")")
            cReport.AddCell(cScene.Title)
            cReport.CloseRow()

          End If
        Next

        If intcount = 0 Then    ' no scenes with this tag
          cReport.OpenRow()
          cReport.AddCell("")
          cReport.AddCell("No scenes with this tag")
          cReport.CloseRow()
        End If

      Next

      cReport.CloseTable()
      cReport.AddFooter(App.Title)
      cReport.CreateAndShow(strReportFilename)
      RaiseEvent PrintProgress("Printing Complete")

      Call cSubs.NormalMouse()

    Catch ex As Exception
      Throw ex
    End Try
  End Sub

End Class
