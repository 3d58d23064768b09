Imports LibLorbeto
Imports LibLorbeto.Compat
Imports LibLorbeto.Globals

''' <summary>
''' Prints the list of the project's characters, items or locations to an HTML report in the
''' export folder, named after the report, and shows it.
''' </summary>
Public Module modPrintList

    ''' <summary>
    ''' Characters are printed by clsPrintCharList under that report's own name, and the sub
    ''' returns; items and locations share the generic table built below.
    ''' </summary>
    Public Sub PrintList(P As clsProject, What As eRecord)
        If What = eRecord.eCharacter Then
            Dim CharList As New clsPrintCharList(P)
            CharList.Print(New clsPickOpts With {.ReportFile = ReportFile(P, CharList.ReportName)})
            Exit Sub
        End If

        ' Items and locations are gathered as the common base type so one loop prints title,
        ' description and tags for either kind; any other kind throws before a report is started.
        Dim Records As New List(Of XMLClasses.clsBase)
        Dim Name As String
        Select Case What
            Case eRecord.eItem
                Name = "Item List"
                For Each I As clsItem In P.Items
                    Records.Add(I)
                Next
            Case eRecord.eLocation
                Name = "Location List"
                For Each L As clsLocation In P.Locations
                    Records.Add(L)
                Next
            Case Else
                Throw New Exception("There is no list to print for " & What.ToString)
        End Select

        Dim cReport As New clsReport(Name)
        cSubs.BusyMouse()
        cReport.AddTitle()
        cReport.AddCentered(P.Title & " by " & P.AuthorName)
        cReport.AddBR(2)
        cReport.SetTableBorder(1)
        cReport.OpenTable("cellpadding=5")
        For Each R As XMLClasses.clsBase In Records
            cReport.OpenRow()
            ' Each row holds the bold title in a top-aligned cell and the description in a second
            ' cell.
            cReport.AddCell(cReport.Bold(R.Title), "valign='top'")
            cReport.OpenCell()
            cReport.AddText(R.DescText, True)
            ' A record with empty Tags gets neither the break nor the italic tag line.
            If R.Tags.Length > 0 Then
                cReport.AddBR()
                cReport.AddText(cReport.Italic("Tags: " & R.Tags), False)
            End If
            cReport.CloseCell()
            cReport.CloseRow()
        Next
        cReport.CloseTable()
        cReport.AddFooter(App.Title)
        cSubs.NormalMouse()
        cReport.CreateAndShow(ReportFile(P, Name))
    End Sub

    ''' <summary>
    ''' The export folder is made first if missing, so the report can be written there; the file is
    ''' the cleaned report name with .html added.
    ''' </summary>
    Private Function ReportFile(P As clsProject, ReportName As String) As String
        cFile.MkMissingDir(P.ExportFolder)
        Return IO.Path.Combine(P.ExportFolder, cFile.CleanStringF(ReportName) & ".html")
    End Function
End Module
