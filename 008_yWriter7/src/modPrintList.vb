Imports LibLorbeto
Imports LibLorbeto.XMLClasses
Imports LibYW7

''' <summary>
''' Prints the character, item or location list as an HTML page in the project's export folder
''' and opens it.
''' </summary>
Public Module modPrintList

    Public Sub PrintList(P As clsProject, What As eRecord)
        Select Case What
            Case eRecord.Characters
                Dim Report As New clsPrintCharList(P)
                Dim Opts As New clsPickOpts
                Opts.ReportFile = IO.Path.Combine(P.ExportFolder, LibLorbetoWin.Globals.modGlobals.cFile.CleanStringF(Report.ReportName) & ".html")
                Report.Print(Opts)
            Case eRecord.Items
                PrintRecords(P, "Item List", P.Items)
            Case eRecord.Locations
                PrintRecords(P, "Location List", P.Locations)
        End Select
    End Sub

    ''' <summary>
    ''' One row per record: name and AKA, description, notes and picture.
    ''' </summary>
    Private Sub PrintRecords(P As clsProject, ReportName As String, Records As IEnumerable)
        Dim cReport As New clsReport(ReportName)
        cReport.AddTitle()
        cReport.AddCentered(P.Title & " by " & P.AuthorName)
        cReport.AddBR(2)
        cReport.SetTableBorder(1)
        cReport.OpenTable("cellpadding=5")
        For Each R As clsBase In Records
            cReport.OpenRow()
            cReport.AddCell("Name: <b>" & R.Title & "</b> (AKA: " & R.AKA & ")", cReport.Class_Header)
            cReport.AddCell("Desc: " & R.DescText, cReport.Class_Header)
            cReport.AddCell("Notes: " & R.Notes, cReport.Class_Header)
            cReport.OpenCell()
            cReport.AddImage(P.ImagesFolder, R.ImageFile)
            cReport.CloseCell()
            cReport.CloseRow()
        Next
        cReport.CloseTable()
        cReport.AddFooter(LibLorbetoWin.App.App.Title)
        cReport.CreateAndShow(IO.Path.Combine(P.ExportFolder, LibLorbetoWin.Globals.modGlobals.cFile.CleanStringF(ReportName) & ".html"))
    End Sub

End Module
