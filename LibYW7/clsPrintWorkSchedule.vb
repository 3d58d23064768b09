Imports System.Reflection
Imports LibLorbeto
Imports LibLorbeto.Compat
Imports LibLorbeto.Globals

''' <summary>
''' The work left for one stage (cOpts.OnlyThisStatus, a StatusNames index): the used scenes of
''' the used chapters still below that status, with the stage's deadline and how many scenes a
''' day that leaves.
''' </summary>
Public Class clsPrintWorkSchedule
    Implements IReport

    Private cProject As clsProject

    Public Property ReportName As String Implements IReport.ReportName
    Public Event PrintProgress(ProgressString As String) Implements IReport.PrintProgress

    Public Sub New(ProjectClass As clsProject)
        cProject = ProjectClass
        ReportName = "Work Schedule"
    End Sub

    Public Sub Print(cOpts As clsPickOpts) Implements IReport.Print

        If cOpts.ReportFile.Length = 0 Then
            cLog.Add("Report filename not specified in " & MethodInfo.GetCurrentMethod.Name)
            Throw New Exception("Report filename not specified in " & MethodInfo.GetCurrentMethod.Name)
        End If
        Dim Stage As Integer = cOpts.OnlyThisStatus
        ' The valid targets are 1 to StatusNames.Length - 1, and index 0 only selects the last
        ' status. Example: if StatusNames held 5 entries, 0 would become 4.
        If Stage = 0 Then Stage = StatusNames.Length - 1 ' the complete schedule: every status up to the last
        If Stage < 1 OrElse Stage >= StatusNames.Length Then Throw New Exception("Unknown scene status " & Stage)

        Dim cReport As New clsReport(ReportName & ": " & StatusNames(Stage))
        cSubs.BusyMouse()
        cReport.AddTitle()
        cReport.AddCentered(cProject.Title & " by " & cProject.AuthorName)

        cReport.SetTableBorder(1)
        cReport.OpenTable("cellpadding=5")
        cReport.OpenRow()
        cReport.AddGreyCell(cReport.Bold("Chapter"))
        cReport.AddGreyCell(cReport.Bold("Scene"))
        cReport.AddGreyCell(cReport.Bold("Status"))
        cReport.AddGreyCell(cReport.Bold("Words"), "align=right")
        cReport.CloseRow()

        Dim ToDo As Integer = 0
        Dim Words As Integer = 0
        For Each Ch As clsChapter In cProject.ChaptersAsList
            ' Chapters come from ChaptersAsList, which is in index order, and only regular
            ' chapters are counted.
            If Not Ch.RegularChapter Then Continue For
            For i As Integer = 1 To Ch.SceneCount
                Dim Sc As clsScene = cProject.SceneByID(Ch.SceneIDByIndex(i))
                ' A scene still needs work while its status is below the target, and unused scenes
                ' are skipped. Example: with stage 3, scenes at status 1 or 2 are listed, but
                ' those at status 3 or above are not.
                If Sc.Unused OrElse Sc.Status >= Stage Then Continue For
                ToDo += 1
                Words += Sc.Wordcount
                cReport.OpenRow()
                cReport.AddCell(Ch.ShortTitle)
                cReport.AddCell(Sc.Title)
                cReport.AddCell(StatusNames(Sc.Status))
                cReport.AddCell(CStr(Sc.Wordcount), "align=right")
                cReport.CloseRow()
            Next
        Next
        cReport.CloseTable()

        cReport.AddBR()
        ' The totals cover only the rows listed above.
        cReport.AddText(ToDo & " scene(s), " & Words & " words, to reach '" & StatusNames(Stage) & "'.", False)
        cReport.AddBR()
        ' DeadlineDate returns today's date for an index outside 0 to 6, and that date passes the
        ' check below.
        Dim Deadline As Date = cProject.DeadlineDate(Stage)
        ' A never-set Date is earlier than Date.FromOADate(0), so no deadline line is written for
        ' it.
        If Deadline > Date.FromOADate(0) Then
            ' The deadline day counts as a working day; a deadline already past leaves one day.
            Dim Days As Integer = Math.Max(1, CInt((Deadline.Date - Today).TotalDays) + 1)
            cReport.AddText("Deadline " & Deadline.ToShortDateString & ": " & Days & " day(s) left, " &
                            Math.Ceiling(ToDo / Days) & " scene(s) a day.", False)
            cReport.AddBR()
        End If

        cReport.AddFooter(App.Title)
        cSubs.NormalMouse()
        cReport.CreateAndShow(cOpts.ReportFile)
        RaiseEvent PrintProgress("Printing Complete")
    End Sub
End Class
