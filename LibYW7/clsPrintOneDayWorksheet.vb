' Builds an HTML worksheet for one day of writing, with one row per hour after the start time. The
' New words, Running Total and Net cells are left blank to be filled in by hand, while the
' Progressive Target column rises by the hourly rate until it reaches the total word goal. The
' report is produced only when the start time is not exactly midnight, and the busy cursor is
' restored in Finally whether or not the build succeeds.
Option Strict Off
Option Explicit On

Imports LibLorbeto

Public Class clsPrintOneDayWorksheet
    Implements IReport
    Private cProject As clsProject

    Property ReportName As String = "yWriter Report" Implements IReport.ReportName

    Public Sub New(ProjectClass As clsProject)
        cProject = ProjectClass
        ReportName = "One day writing worksheet"
    End Sub

    Sub Print(cOpts As clsPickOpts) Implements IReport.Print
        ' An empty report filename is logged and then thrown, so callers must set ReportFile
        ' before calling Print.
        If cOpts.ReportFile.Length = 0 Then
            Globals.modGlobals.cLog.Add("Report filename not specified in " & System.Reflection.MethodBase.GetCurrentMethod().Name)
            Throw New System.Exception("Report filename not specified in " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End If

        Dim RepName As String = cOpts.ReportFile

        '--------------------------------------------------------
        Dim colChIDs As clsCollection(Of Integer) = cOpts.colPickedChIDs
        '--------------------------------------------------------

        Dim WordsWritten As Integer = 0

        ' A start time of exactly 00:00 counts as unset, and then no report is built and no
        ' progress event is raised.
        If cOpts.StartTime.Hour <> 0 Or cOpts.StartTime.Minute <> 0 Then

            Compat.BusyMouse()
            Try
                Dim Rpt As New clsReport(ReportName)

                Rpt.AddTitle()

                Rpt.AddBR(2)

                Rpt.SetTableBorder(1)
                Rpt.OpenTable("cellpadding=5")

                Rpt.OpenRow()
                Rpt.AddCell("End Time")
                Rpt.AddCell("New words written")
                Rpt.AddCell("Running Total")
                Rpt.AddCell("Progressive Target")
                Rpt.AddCell("Net +/-")
                Rpt.CloseRow()

                Dim ShowTime As DateTime = cOpts.StartTime
                ' The body runs before the test, so at least one row is written even when
                ' TotalWords is 0. With a 09:00 start, PerHour 500 and TotalWords 1200, the rows
                ' are 10:00/500, 11:00/1000 and 12:00/1500, so the last target can exceed the
                ' goal.
                Do
                    ShowTime = ShowTime.AddHours(1)

                    Rpt.OpenRow()
                    ' Only the hour is printed, so a 09:30 start labels its first row 10:00, and
                    ' after 23 the label wraps to 00:00.
                    Rpt.AddCell(ShowTime.Hour.ToString("00") & ":00")
                    Rpt.AddCell("") 'blank
                    Rpt.AddCell("") 'blank

                    ' WordsWritten is the cumulative target that fills the Progressive Target
                    ' column, not a count of words actually written.
                    WordsWritten += cOpts.PerHour
                    Rpt.AddCell(WordsWritten)
                    Rpt.AddCell("") 'blank
                    Rpt.CloseRow()

                Loop While WordsWritten < cOpts.TotalWords

                Rpt.CloseTable()


                Rpt.AddFooter(Compat.App.Title)
                Rpt.CreateAndShow(cOpts.ReportFile)

                RaiseEvent PrintProgress("Printing Complete")

            Catch ex As Exception
                Throw ex
            Finally
                Compat.NormalMouse()
            End Try
        End If
    End Sub

    Event PrintProgress(ProgressString As String) Implements IReport.PrintProgress

End Class
