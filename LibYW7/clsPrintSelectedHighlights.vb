Imports System.Reflection
Imports System.Text.RegularExpressions
Imports LibLorbeto
Imports LibLorbeto.Compat
Imports LibLorbeto.Globals

''' <summary>
''' Lists the highlighted passages ([hN]...[/hN] in the scene text) of the picked highlight
''' colours, scene by scene through the picked chapters. cOpts.colPickedHighlights holds the
''' colours' positions in the picker, from 0, so position 0 is [h1].
''' </summary>
Public Class clsPrintSelectedHighlights
    Implements IReport

    Private cProject As clsProject

    Public Property ReportName As String Implements IReport.ReportName
    Public Event PrintProgress(ProgressString As String) Implements IReport.PrintProgress

    Public Sub New(ProjectClass As clsProject)
        cProject = ProjectClass
        ReportName = "Selected Highlights"
    End Sub

    Public Sub Print(cOpts As clsPickOpts) Implements IReport.Print

        If cOpts.ReportFile.Length = 0 Then
            cLog.Add("Report filename not specified in " & MethodInfo.GetCurrentMethod.Name)
            Throw New Exception("Report filename not specified in " & MethodInfo.GetCurrentMethod.Name)
        End If

        Dim Colours As New List(Of Integer)
        For Each Index As Integer In cOpts.colPickedHighlights
            ' Picker positions start at 0 but highlight numbers start at 1. Example: picks 0 and 2
            ' give colours 1 and 3, which match [h1] and [h3].
            Colours.Add(Index + 1)
        Next

        Dim cReport As New clsReport(ReportName)
        cSubs.BusyMouse()
        cReport.AddTitle()
        cReport.AddCentered(cProject.Title & " by " & cProject.AuthorName)
        cReport.SetTableBorder(1)
        cReport.OpenTable("cellpadding=5")

        Dim Found As Integer = 0
        ' Chapters are visited in the order of colPickedChIDs, not in project order.
        For Each ChID As Integer In cOpts.colPickedChIDs
            Dim Ch As clsChapter = cProject.ChapterByID(ChID)
            If Ch.Unused And Not cOpts.WithUnused Then Continue For
            For i As Integer = 1 To Ch.SceneCount
                Dim Sc As clsScene = cProject.SceneByID(Ch.SceneIDByIndex(i))
                If Sc.Unused And Not cOpts.WithUnused Then Continue For
                ' The backreference \1 makes the closing tag carry the same number as the opening
                ' one, so "[h2]a[/h3]" is not a match. The lazy .*? stops at the first such close,
                ' and Singleline lets a passage span line breaks. Matches do not overlap, so in
                ' "[h1]x [h2]y[/h2][/h1]" only the [h1] passage is found.
                For Each M As Match In Regex.Matches(Sc.Markup, "\[h(\d+)\](.*?)\[/h\1\]", RegexOptions.Singleline)
                    If Not Colours.Contains(CInt(M.Groups(1).Value)) Then Continue For
                    Found += 1
                    cReport.OpenRow()
                    cReport.AddCell(Ch.ShortTitle & "<br />" & Sc.Title)
                    cReport.AddCell("Highlight " & M.Groups(1).Value)
                    ' Markup formatting is stripped from the passage before it is turned into HTML
                    ' for the cell.
                    cReport.AddCell(New clsHTML().TextToHtmlConst(cRTF.StripMarkupFormatting(M.Groups(2).Value)))
                    cReport.CloseRow()
                Next
            Next
            ' Progress is raised once for each chapter that was scanned, even when it had no
            ' matches. Skipped unused chapters raise nothing.
            RaiseEvent PrintProgress(Ch.Title)
        Next
        cReport.CloseTable()
        ' Unlike the notes report, finding nothing still produces a file, with this message under
        ' the empty table.
        If Found = 0 Then cReport.AddCentered("No passages with the selected highlights")

        cReport.AddFooter(App.Title)
        cSubs.NormalMouse()
        cReport.CreateAndShow(cOpts.ReportFile)
        RaiseEvent PrintProgress("Printing Complete")
    End Sub
End Class
