' Prints an expanded synopsis. Each picked chapter gets a heading row with its word count and
' notes, then each scene that passes the filters gets a row with its number, status, title,
' viewpoint character and word count, and a row with its description. The filters come from
' clsPickOpts (unused scenes, a single viewpoint character and a tag expression) and are announced
' at the top before the three-column table begins. Errors are logged and rethrown.
Option Explicit On
Option Strict On

Imports System.Reflection
Imports LibLorbeto
Imports LibLorbeto.Compat
Imports LibLorbeto.Globals

Public Class clsPrintFullSynopsis
    Implements IReport

    Private cProject As clsProject
    Private _ReportName As String = "yWriter Report"
    Public Property ReportName As String Implements IReport.ReportName
        Get
            Return _ReportName
        End Get
        Set(value As String)
            _ReportName = value
        End Set
    End Property

    Public Event PrintProgress(Progress As String) Implements IReport.PrintProgress

    Public Sub New(ProjectClass As clsProject)

        cProject = ProjectClass
        ReportName = "Expanded Synopsis of " & cProject.Title

    End Sub

    Public Sub Print(cOpts As clsPickOpts) Implements IReport.Print

        If cOpts.ReportFile.Length = 0 Then
            cLog.Add("Report filename not specified in " & MethodInfo.GetCurrentMethod.Name)
            Throw New Exception("Report filename not specified in " & MethodInfo.GetCurrentMethod.Name)
        End If

        Dim Filename As String = cOpts.ReportFile

        Dim PickedChap As clsCollection(Of Integer) = cOpts.colPickedChIDs

        Try
            ' A project without chapters ends the call quietly, with no file written and the
            ' cursor untouched.
            If cProject.ChapterCount = 0 Then Exit Sub

            cSubs.BusyMouse()

            Dim cReport As New clsReport(ReportName)
            Dim ChapHeaderDone As Boolean
            Dim sceneIndex As Integer
            Dim cChapter As clsChapter
            Dim cScene As clsScene
            Dim cCharacter As clsCharacter

            cReport.AddTitle()
            If cOpts.WithUnused = False Then
                cReport.AddCentered("Does not include any scenes or chapters marked as 'Unused'")
            End If
            If cOpts.VPID > 0 Then
                cReport.AddCentered("Only includes scenes with '" & cProject.CharByID(cOpts.VPID).Title & "' as viewpoint character")
            End If
            If cOpts.Tags.Trim <> "" Then
                cReport.AddCentered("Only includes scenes tagged with '" & cOpts.Tags & "'")
            End If
            cReport.AddBR(2)
            cReport.OpenTable("cellpadding=5")

            ' Chapters print in the order the picked-ID collection yields them.
            For Each chapterID In PickedChap

                cChapter = cProject.Chapters.ChapterByID(chapterID)
                ChapHeaderDone = False
                ' An empty chapter still gets a row with a grey note, while a chapter whose scenes
                ' are all filtered out gets none.
                If cChapter.SceneCount = 0 Then
                    cReport.OpenRow()
                    cReport.AddCell(cChapter.ShortTitle)
                    cReport.AddCell("")
                    cReport.AddGreyCell(cReport.Italic("No scenes in this chapter"))
                    cReport.CloseRow()
                    Continue For
                End If

                ' Scene positions are 1-based, and cChapter(sceneIndex) yields the scene ID at
                ' that position.
                For sceneIndex = 1 To cChapter.SceneCount

                    cScene = cProject.SceneByID(cChapter(sceneIndex))

                    ' Each filter that is switched on can skip the scene: unused scenes when
                    ' WithUnused is False, scenes with a different viewpoint when VPID is above
                    ' zero, and scenes failing the tag expression when Tags is not blank.
                    If cOpts.WithUnused = False And cScene.Unused = True Then Continue For
                    If cOpts.VPID > 0 And cOpts.VPID <> cScene.ViewPointID Then Continue For
                    If cOpts.Tags.Trim <> "" Then
                        If cScene.PassesTagFilter(cOpts.Tags) = False Then
                            Continue For
                        End If
                    End If

                    cCharacter = cProject.CharByID(cScene.ViewPointID)
                    ' The chapter heading is written only when its first scene passes the filters,
                    ' so chapters whose scenes are all filtered out get no row. Tracking is per
                    ' picked chapter.
                    If Not ChapHeaderDone Then
                        cReport.OpenRow()
                        cReport.AddCell(cChapter.ShortTitle)
                        ' The viewpoint and tag filters are not passed here, so this figure may
                        ' include scenes that are not listed below.
                        cReport.AddCell(ChapterWordcount(cProject, cChapter.ID, cOpts.WithUnused) & " words<br />" & cChapter.Notes)
                        cReport.AddCell("")
                        ChapHeaderDone = True
                        cReport.CloseRow()
                    End If

                    cReport.OpenRow()
                    cReport.AddCell("")
                    ' The Sc number is the scene's position in the chapter, counted before
                    ' filtering, so numbers can skip: with scene 2 unused and hidden, the rows
                    ' read Sc1 then Sc3.
                    cReport.AddCell(cReport.Bold("Sc" & sceneIndex) & "<br />" & StatusNames(cScene.Status))
                    cReport.AddCell(cScene.Title & "<br />" & cReport.Bold(cCharacter.Title) & " (" & cScene.Wordcount & " words)")
                    cReport.CloseRow()

                    cReport.OpenRow()
                    cReport.AddCell("")
                    cReport.AddCell("")
                    ' A blank description is replaced by a grey italic placeholder, so every
                    ' listed scene still gets its second row.
                    If cScene.DescText <> "" Then
                        cReport.AddCell(cScene.DescText)
                    Else
                        cReport.AddGreyCell(cReport.Italic("No Description"))
                    End If
                    cReport.CloseRow()
                Next
            Next

            cReport.CloseTable()

            cReport.AddFooter(App.Title)

            cReport.CreateAndShow(Filename)

            RaiseEvent PrintProgress("Printing Complete")

            cSubs.NormalMouse()


        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
            Throw ex
        End Try
    End Sub
End Class
