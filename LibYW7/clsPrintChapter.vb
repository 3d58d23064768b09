' Prints the full text of the picked chapters. Each chapter gets a heading, and its scenes that
' pass the tag and viewpoint filters are written through a shared clsPrintScene. Scenes are
' separated by "* * *" or by page breaks. PrintChapter narrows the selection to a single chapter
' and then runs Print. An error inside one chapter is logged and skipped so that the remaining
' chapters still print, while errors in Print itself are rethrown.
Imports LibLorbeto
Imports LibLorbeto.Globals

Imports LibLorbeto.Compat

Public Class clsPrintChapter
    Implements IReport

    Public Event PrintProgress As IReport.PrintProgressEventHandler Implements IReport.PrintProgress
    Public Property ReportName As String = "yWriter Report" Implements IReport.ReportName

    ''' <summary>
    ''' Created once in the constructor and reused to write every scene of every chapter.
    ''' </summary>
    Private cPC As clsPrintScene
    Private cProject As clsProject

    Public Sub New(ByVal ProjectClass As clsProject)
        cProject = ProjectClass
        ReportName = cProject.Title & " by " & cProject.AuthorName
        cPC = New clsPrintScene(cProject)
    End Sub

    Public Sub Print(ByVal cOpts As clsPickOpts) Implements IReport.Print
        Dim intChapter As Integer
        Dim cReport As clsReport
        Dim strFile As String
        Dim colIDs As clsCollection(Of Integer)

        Try
            If cOpts.ReportFile.Length = 0 Then
                cLog.Add("Report filename not specified in " & System.Reflection.MethodBase.GetCurrentMethod().Name)
                Throw New Exception("Report filename not specified in " & System.Reflection.MethodBase.GetCurrentMethod().Name)
            End If
            strFile = cOpts.ReportFile
            colIDs = cOpts.colPickedChIDs

            cReport = New clsReport(ReportName)

            cReport.AddTitle()
            ' The header mentions only the tag filter, even though the viewpoint filter is also
            ' applied to each scene.
            If cOpts.Tags <> "" Then
                cReport.AddCentered("Only scenes with the following tag: " & cOpts.Tags)
            End If
            cReport.AddBR(1)
            For Each intChapter In cOpts.colPickedChIDs
                LocalPrintChapter(cReport, intChapter, cOpts)
            Next

            cReport.AddFooter(App.Title)
            cReport.CreateAndShow(cOpts.ReportFile)
            RaiseEvent PrintProgress("Printing Complete")


        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' This overwrites the caller's chapter selection with the single ID, and the change remains
    ''' after the call returns.
    ''' </summary>
    Public Sub PrintChapter(ChID As Integer, cOpts As clsPickOpts)
        cOpts.colPickedChIDs.Clear()
        cOpts.colPickedChIDs.Add(ChID, "", Nothing, Nothing)
        Print(cOpts)
    End Sub

    Private Sub LocalPrintChapter(Report As clsReport, ChID As Integer, cOpts As clsPickOpts)
        Dim intScene As Integer
        Dim intID As Integer
        Dim cChapter As clsChapter
        Dim cScene As clsScene
        Dim strText As String
        Dim blnWritten As Boolean

        Try
            cChapter = cProject.ChapterByID(ChID)
            RaiseEvent PrintProgress("Printing " & cChapter.Title)

            ' Unused chapters are printed with a notice rather than skipped, and their scenes are
            ' not filtered for being unused either.
            Report.AddCentered(vbCrLf & vbCrLf & "<h1>" & cChapter.Title & "</h1>" & vbCrLf)
            If cChapter.Unused Then
                Report.AddCentered("<h2>(Unused Chapter)</h2>" & vbCrLf)
            End If
            ' The whole chapter is placed in a single table cell.
            Report.OpenTable("")
            Report.OpenRow("")
            Report.OpenCell("")
            For intScene = 1 To cChapter.SceneCount
                intID = cChapter.SceneIDByIndex(intScene)
                cScene = cProject.SceneByID(intID)
                If cScene.PassesTagFilter(cOpts.Tags) Then
                    If cOpts.VPID > 0 Then
                        If cScene.ViewPointID <> cOpts.VPID Then Continue For
                    End If
                    'Write each scene
                    If blnWritten Then
                        If cOpts.SceneTextOnly Then
                            If cScene.AppendToPrevious = False Then
                                Report.AddCentered(vbCrLf & "* * *" & vbCrLf & vbCrLf)
                            End If
                        Else
                            Report.PageBreak()
                        End If
                    End If
                    strText = cScene.PlainText().Trim
                    If cOpts.PrintSceneTitles = True And cOpts.SceneTextOnly = True Then
                        Report.AddText(vbCrLf & "<i>" & cScene.Title & "</i>" & vbCrLf & vbCrLf, True)
                    End If
                    ' In text-only mode an empty scene prints only the placeholder. Otherwise the
                    ' scene is still written through cPC and the placeholder follows it.
                    If strText = "" And cOpts.SceneTextOnly = True Then
                        Report.AddCentered("No scene content")
                    Else
                        cPC.WriteSceneToReport(cOpts, intID, Report)
                        If strText = "" Then Report.AddCentered("No scene content")
                    End If
                    blnWritten = True
                End If
            Next

            Report.CloseCell()
            Report.CloseRow()
            Report.CloseTable()

        Catch ex As Exception
            ' The error is logged but not rethrown, so Print carries on with the next chapter, and
            ' this chapter's partial output, including any table left open, stays in the report.
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
End Class
