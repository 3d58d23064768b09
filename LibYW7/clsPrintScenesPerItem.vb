' Lists every item in the project with the scenes that contain it, in story order, as a bordered
' two-column table shown through clsReport. The scene order is built once across all chapters and
' reused for each item, so the chapters picked in the options are not applied. Each item gets a
' bold heading, numbered rows of "(chapter) scene" and a count row. Errors are logged rather than
' rethrown.
Imports LibLorbeto
Imports LibLorbeto.Compat
Imports LibLorbeto.Globals

Public Class clsPrintScenesPerItem
  Implements IReport

  Private cProject As clsProject

  Public Property ReportName As String Implements IReport.ReportName
  Public Event PrintProgress As IReport.PrintProgressEventHandler Implements IReport.PrintProgress

  Public Sub New(ByVal ProjectClass As clsProject)
    ReportName = "yWriter Report"
    cProject = ProjectClass
    ReportName = "Scenes per Item"
  End Sub

  Public Sub Print(ByVal cOpts As clsPickOpts) Implements IReport.Print

    Dim strReportFilename As String = cOpts.ReportFile
    Dim colChaps As clsCollection(Of Integer) = cOpts.colPickedChIDs
    Dim colSceneIDsInOrder As clsCollection(Of Integer)

    Try

      Dim cReport As clsReport
      Dim cScene As clsScene
      Dim cChapter As clsChapter
      Dim intcount As Integer
      Dim SceneID As Integer
      Dim cItem As clsItem

      Call cSubs.BusyMouse()

      cReport = New clsReport(Me.ReportName)

      cReport.AddTitle()
      cReport.AddCentered(cProject.Title & " by " & cProject.AuthorName)
      cReport.AddBR(2)
      cReport.SetTableBorder(1)
      cReport.OpenTable("cellpadding=5")

      'create a collection of all Scene IDs
      colSceneIDsInOrder = ModFilteredScenesChapters.SceneIDsInOrder(cProject, ModFilteredScenesChapters.AllChapters(cProject), False)

      For Each cItem In cProject.Items
        ' The counter restarts for each item. It numbers the rows, so the third matching scene is
        ' shown as 3, and it gives the final "Appears in" total, which is 0 for an item no scene
        ' contains.
        intcount = 0

        cReport.OpenRow()
        cReport.AddCell(cReport.Bold(cItem.Title), "colspan=2 align=left")
        cReport.CloseRow()

        'order scenes in order
        For Each SceneID In colSceneIDsInOrder
          cScene = cProject.SceneByID(SceneID)
          If cScene.ContainsItemID(cItem.ID) Then

            ' The owning chapter is looked up only for matching scenes, to put its title in front
            ' of the scene title.
            cChapter = cProject.ChapterByID(cScene.BelongsToChID)

            intcount = intcount + 1

            cReport.OpenRow()
            cReport.AddCell(intcount)
            cReport.AddCell("(" & cChapter.Title & ") " & cScene.Title)
            cReport.CloseRow()

          End If
        Next

        cReport.OpenRow()
        cReport.AddCell("Appears in " & intcount & " scene(s)", "colspan=2 align=left")
        cReport.CloseRow()

      Next

      cReport.CloseTable()
      cReport.AddFooter(App.Title)
      cReport.CreateAndShow(strReportFilename)
      RaiseEvent PrintProgress("Printing Complete")

      Call cSubs.NormalMouse()

    Catch ex As Exception
      cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
    End Try

  End Sub

End Class
