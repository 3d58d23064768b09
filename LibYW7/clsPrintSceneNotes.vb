' Builds an HTML report of scene notes for the chapters picked in the options, in the order their
' IDs are given, and shows it through clsReport. The constructor stores the project and names the
' report after its title. Print then walks each picked chapter's scenes, skipping unused ones
' unless WithUnused is set, and writes three table rows for each scene that has notes. If no scene
' has notes, it raises an exception instead of showing an empty report, and it restores the normal
' cursor before any exception goes back to the caller.
Imports LibLorbeto
Imports LibLorbeto.Compat
Imports LibLorbeto.Globals

Public Class clsPrintSceneNotes
  Implements IReport

  Private cProject As clsProject

  Public Property ReportName As String Implements IReport.ReportName
  Public Event PrintProgress As IReport.PrintProgressEventHandler Implements IReport.PrintProgress

  Public Sub New(ProjectClass As clsProject)
    ReportName = "yWriter Report"
    cProject = ProjectClass
    ReportName = "Scene Notes from " & cProject.Title
  End Sub

  Public Sub Print(ByVal cOpts As clsPickOpts) Implements IReport.Print

    Dim strReportFilename As String = cOpts.ReportFile
    Dim colChaps As clsCollection(Of Integer) = cOpts.colPickedChIDs
    Dim myReport As clsReport
    Dim I As Integer
    Dim AddedOne As Boolean
    Dim NotesExist As Boolean
    Dim cChapter As clsChapter
    Dim cScene As clsScene
    Dim ChID As Integer
    Dim [cChar] As clsCharacter

    Try

      myReport = New clsReport(Me.ReportName)

      ' A project with no chapters returns here, before the cursor changes or any report file is
      ' written.
      If cProject.ChapterCount = 0 Then Exit Sub

      Call cSubs.BusyMouse()
      myReport.AddTitle()
      myReport.AddBR(2)
      myReport.OpenTable("cellpadding=5")

      For Each ChID In colChaps
        cChapter = cProject.Chapters.ChapterByID(ChID)
        If cOpts.WithUnused Or Not cChapter.Unused Then
          ' Reset for each chapter so that the chapter's short title fills the first column only
          ' on that chapter's first scene with notes; later rows leave that column blank.
          AddedOne = False
          For I = 1 To cChapter.SceneCount
            cScene = cProject.SceneByID(cChapter(I))
            If cOpts.WithUnused Or Not cScene.Unused Then
              If cScene.Notes <> "" Then
                myReport.OpenRow()
                If Not AddedOne Then
                  myReport.AddCell(cChapter.ShortTitle, "width=10%")
                  AddedOne = True
                Else
                  myReport.AddCell("")
                End If
                myReport.OpenCell()
                myReport.AddText("Scene <B>" & I & "</B>, ", True)
                [cChar] = cProject.CharByID(cScene.ViewPointID)
                myReport.AddText("Viewpoint: <B>" & [cChar].Title & "</B>", True)
                myReport.CloseCell()
                myReport.CloseRow()

                myReport.OpenRow()
                myReport.AddCell("")
                myReport.AddCell("Title: " & cScene.Title)
                myReport.CloseRow()

                myReport.OpenRow()
                myReport.AddCell("")
                myReport.AddCell("Notes: " & cText.StripCRLFFromEnd(cScene.Notes))
                myReport.CloseRow()

                NotesExist = True
              End If
            End If
          Next I


        End If

      Next

      myReport.CloseCell()
      myReport.CloseRow()
      myReport.CloseTable()

      myReport.AddFooter(App.Title)

      ' NotesExist stays False when every picked scene either had empty notes or was skipped as
      ' unused.
      If NotesExist = True Then
        myReport.CreateAndShow(strReportFilename)
        RaiseEvent PrintProgress("Printing Complete")
      Else
        Throw New Exception("There are no scene notes to print")
      End If

      Call cSubs.NormalMouse()

    Catch ex As Exception
      Call cSubs.NormalMouse()
      Throw ex
    End Try
  End Sub

End Class
