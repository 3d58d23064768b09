' Builds an HTML synopsis table for the picked chapters. Header lines state which filters apply.
' For each chapter in colPickedChIDs order, every scene that passes the filters gets a row with
' the chapter title, the scene's position and viewpoint, and its title, followed by a row with its
' description. The finished report is written to ReportFile through clsReport.CreateAndShow, and
' then PrintProgress is raised. Any error restores the normal cursor, is logged, and is thrown
' again to the caller.
Option Strict On

Imports LibLorbeto
Imports LibLorbeto.Compat
Imports LibLorbeto.Globals

Public Class clsPrintBriefSynopsis
    Implements IReport

    Private cProject As clsProject
    Public Property ReportName As String = "yWriter Report" Implements IReport.ReportName
    Public Event PrintProgress As IReport.PrintProgressEventHandler Implements IReport.PrintProgress

    Public Sub New(ProjectClass As clsProject)
        cProject = ProjectClass
        ReportName = "Synopsis of " & cProject.Title
    End Sub

    Public Sub Print(cOpts As clsPickOpts) Implements IReport.Print
        Dim intScene As Integer
        Dim intChapter As Integer
        Dim cReport As clsReport
        Dim blnChapterShown As Boolean
        Dim cChapter As clsChapter
        Dim cScene As clsScene
        Dim strDesc As String
        Dim strFile As String
        Dim colIDs As clsCollection(Of Integer)

        Try
            ' A report file is required. A missing name is logged and thrown, then caught below,
            ' logged again and rethrown.
            If cOpts.ReportFile.Length = 0 Then
                cLog.Add("Report filename not specified in " & System.Reflection.MethodBase.GetCurrentMethod().Name)
                Throw New Exception("Report filename not specified in " & System.Reflection.MethodBase.GetCurrentMethod().Name)
            End If
            strFile = cOpts.ReportFile
            colIDs = cOpts.colPickedChIDs

            strDesc = ""

            ' ***** Print as HTML *****
            If cProject.ChapterCount = 0 Then Exit Sub
            cReport = New clsReport(ReportName)

            BusyMouse()
            cReport.AddTitle()
            cReport.AddCentered("Does not include any scenes or chapters marked as 'Unused'")
            ' These notes describe the same viewpoint and tag filters that the scene loop applies
            ' below.
            If cOpts.VPID > 0 Then
                cReport.AddCentered("Only includes scenes with '" & cProject.CharByID(cOpts.VPID).Title & "' as viewpoint character")
            End If
            If cOpts.colTags.Count > 0 Then cReport.AddCentered("Only includes scenes tagged with '" & cOpts.Tags & "'")
            cReport.AddBR(2)

            cReport.OpenTable("cellpadding=5")
            cReport.OpenRow("")
            cReport.AddCell(cReport.Bold(cLang.GetTranslation("Chapter")), "")
            cReport.AddCell(cReport.Bold(cLang.GetTranslation("Scene")), "")
            cReport.AddCell(cReport.Bold(cLang.GetTranslation("Desc")), "")
            cReport.CloseRow()

            For Each intChapter In colIDs
                cChapter = cProject.Chapters.ChapterByID(intChapter)
                blnChapterShown = False
                ' A chapter with no scenes still gets a placeholder row. A chapter whose scenes
                ' are all filtered out gets no row at all.
                If cChapter.SceneCount = 0 Then
                    cReport.OpenRow("")
                    cReport.AddGreyCell(cChapter.Title, "")
                    cReport.AddCell("-", "")
                    cReport.AddCell(cReport.Italic("No scenes in this chapter"), "")
                    cReport.CloseRow()
                End If
                For intScene = 1 To cChapter.SceneCount
                    cScene = cProject.SceneByID(cChapter.SceneIDByIndex(intScene))
                    ' A scene must pass three tests: it is used or WithUnused is set, its
                    ' viewpoint matches when VPID > 0, and it has the tags when colTags is not
                    ' empty. The plain Or evaluates both sides, so PassesTagFilter runs even when
                    ' no tags are set.
                    If (cOpts.WithUnused Or cScene.Unused = False) _
                            AndAlso (cOpts.VPID <= 0 Or cOpts.VPID = cScene.ViewPointID) _
                            AndAlso (cOpts.colTags.Count = 0 Or cScene.PassesTagFilter(cOpts.Tags)) Then
                        cReport.OpenRow("")
                        ' Only the first printed row of a chapter shows its title. The check
                        ' is tracked per chapter, not by title.
                        If blnChapterShown Then
                            cReport.AddCell("&nbsp;", "")
                        Else
                            cReport.AddGreyCell(cChapter.Title, "")
                            blnChapterShown = True
                        End If
                        ' intScene is the scene's position in the chapter, not a count of printed
                        ' rows. If scene 2 is filtered out, the numbers read 1 then 3.
                        cReport.AddCell(intScene & " (" & cProject.CharByID(cScene.ViewPointID).Title & ")", "")
                        If cScene.Title = "" Then
                            cReport.AddCell(cReport.Italic("No title"), "")
                        Else
                            cReport.AddCell(cReport.Italic(cScene.Title), "")
                        End If
                        cReport.CloseRow()

                        ' The second row leaves the chapter column blank and spans the description
                        ' across the other two columns. Trailing line breaks are stripped from the
                        ' description first, and a description that is blank after trimming is
                        ' shown as "No description".
                        cReport.OpenRow("")
                        cReport.AddCell("&nbsp;", "")
                        cReport.OpenCell("colspan=2 valign=top")
                        strDesc = cScene.DescText()
                        strDesc = cText.RemoveCRLFFromEndF(strDesc)
                        If strDesc.Trim = "" Then
                            cReport.AddText(cReport.Italic("No description"), True)
                        Else
                            cReport.AddText(strDesc, True)
                            cReport.AddBR(1)
                        End If
                        cReport.CloseCell()
                        cReport.CloseRow()
                    End If
                Next
            Next

            cReport.CloseTable()

            cReport.AddFooter(App.Title)
            cReport.CreateAndShow(strFile)
            RaiseEvent PrintProgress("Printing Complete")

            NormalMouse()

        Catch ex As Exception
            ' The cursor has to be restored here as well, because the NormalMouse call above is
            ' reached only when printing succeeds.
            NormalMouse()
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Throw ex
        End Try
    End Sub

End Class
