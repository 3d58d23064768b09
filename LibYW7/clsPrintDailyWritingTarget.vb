' Prints a day-by-day writing plan, spreading the words still needed to reach the project target
' evenly over the days left until the target end date. Each day gets one dated row with a running
' total. Print reads the target figures from the project, works out the day count and the daily
' share, then writes the rows. The Written and Cumulative columns are added without text.
Option Explicit On
Option Strict On

Imports System.Reflection
Imports LibLorbeto
Imports LibLorbeto.Compat
Imports LibLorbeto.Globals

Public Class clsPrintDailyWritingTarget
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
        ReportName = "Daily Writing Target"

    End Sub

    Public Sub Print(cOpts As clsPickOpts) Implements IReport.Print

        If cOpts.ReportFile.Length = 0 Then
            cLog.Add("Report filename not specified in " & MethodInfo.GetCurrentMethod.Name)
            Throw New Exception("Report filename not specified in " & MethodInfo.GetCurrentMethod.Name)
        End If

        Dim Filename As String = cOpts.ReportFile

        Dim PickedChap As clsCollection(Of Integer) = cOpts.colPickedChIDs

        Try
            Dim intTotalWordCount As Integer = cProject.Wordcount
            Dim EndDate As Date = cProject.WordTargetEndDate
            Dim StartDate As Date = cProject.WordTargetStartDate
            Dim TargetWordCount As Integer = cProject.WordTarget
            Dim WordCountStart As Integer = cProject.WordCountStart

            cSubs.BusyMouse()

            Dim cReport As New clsReport(ReportName)

            cReport.AddTitle()
            cReport.AddCentered(cProject.Title & " by " & cProject.AuthorName)
            cReport.AddBR(2)

            cReport.SetTableBorder(1)
            cReport.OpenTable("cellpadding=5")

            cReport.OpenRow()
            cReport.AddCell("Date")
            cReport.AddCell("Daily target")
            cReport.AddCell("Cumulative Target")
            cReport.AddCell("Written")
            cReport.AddCell("Cumulative")
            cReport.CloseRow()

            Dim intNumDays As Integer
            ' If today is after the start date, days are counted from today. Both ends count: for
            ' an end date on the 10th and today the 5th, that gives 6; the 1st to the 10th gives 10.
            If Now.Date > StartDate Then
                intNumDays = (EndDate - Now.Date).Days + 1
                ' Moving the start to today makes the first row carry today's date.
                StartDate = Now.Date
            Else
                intNumDays = (EndDate - StartDate).Days + 1
            End If
            ' Counts the words written since the target began, as the total now minus the count
            ' recorded at the start: 32000 now and 12000 at the start gives 20000.
            Dim intActualWords As Integer = intTotalWordCount - WordCountStart
            Dim intTargetLeft As Integer = TargetWordCount
            Dim CatchUpVal As Single = CSng(intActualWords / (intTargetLeft + 0.0001))

            ' Divides the remaining words by the days and rounds with CInt: a 50000 target, 20000
            ' written and 10 days give 3000 a day. If more than the target has been written, the
            ' figure is negative.
            Dim TargetPerDay As Integer = CInt((intTargetLeft - intActualWords) / intNumDays)

            Dim CumulativeTarget As Integer
            ' One dated row a day: 10 days print 10 rows.
            For dayloop As Integer = 0 To intNumDays - 1

                ' Adds the rounded daily figure, so the final total can miss the remaining words:
                ' 1000 over 3 days gives 333 a day and ends at 999.
                CumulativeTarget += TargetPerDay

                cReport.OpenRow()
                ' CStr of a midnight Date gives only the date part, in the current culture's
                ' format.
                cReport.AddCell(CStr(StartDate.AddDays(dayloop).Date))
                cReport.AddCell(CStr(TargetPerDay))
                cReport.AddCell(CStr(CumulativeTarget))
                cReport.AddCell()
                cReport.AddCell()
                cReport.CloseRow()
            Next

            cReport.CloseTable()

            cReport.AddFooter(App.Title)

            cReport.CreateAndShow(Filename)

            RaiseEvent PrintProgress("Printing Complete")

            cSubs.NormalMouse()


        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
