Imports System.Reflection
Imports LibLorbeto
Imports LibLorbeto.Compat
Imports LibLorbeto.Globals

''' <summary>
''' Prints the project notes, one row each with the title in bold above the text. When note IDs
''' are picked (in colPickedScIDs) only those are printed, in project order.
''' </summary>
Public Class clsPrintNotes
    Implements IReport

    Private cProject As clsProject

    Public Property ReportName As String Implements IReport.ReportName
    Public Event PrintProgress(ProgressString As String) Implements IReport.PrintProgress

    Public Sub New(ProjectClass As clsProject)
        cProject = ProjectClass
        ReportName = "Project Notes from " & cProject.Title
    End Sub

    Public Sub Print(cOpts As clsPickOpts) Implements IReport.Print

        ' An empty ReportFile is logged and thrown before any report content is built or the
        ' cursor is set busy.
        If cOpts.ReportFile.Length = 0 Then
            cLog.Add("Report filename not specified in " & MethodInfo.GetCurrentMethod.Name)
            Throw New Exception("Report filename not specified in " & MethodInfo.GetCurrentMethod.Name)
        End If

        Dim cReport As New clsReport(ReportName)
        Dim NotesExist As Boolean = False

        cSubs.BusyMouse()
        cReport.AddTitle()
        cReport.AddCentered(cProject.Title & " by " & cProject.AuthorName)
        cReport.AddBR(2)
        cReport.SetTableBorder(1)
        cReport.OpenTable("cellpadding=5")

        For Each N As clsNote In cProject.Notes
            ' An empty pick list prints every note; otherwise only notes whose ID was picked are
            ' printed. Order follows cProject.Notes, not the pick order. Example: picks 7 and 2
            ' with notes ordered 2, 5, 7 print note 2, then note 7.
            If cOpts.colPickedScIDs.Count > 0 AndAlso Not cOpts.colPickedScIDs.Any(Function(ID) ID = N.ID) Then Continue For
            cReport.OpenRow()
            cReport.OpenCell()
            cReport.AddText(cReport.Bold(N.Title), False)
            cReport.AddBR()
            cReport.AddText(cText.RemoveCRLFFromEndF(N.DescText), True)
            cReport.CloseCell()
            cReport.CloseRow()
            NotesExist = True
        Next

        cReport.CloseTable()
        cReport.AddFooter(App.Title)
        ' The cursor is restored before the empty check below, so the exception for no notes does
        ' not leave it busy.
        cSubs.NormalMouse()

        ' This check runs after the table is built but before CreateAndShow. When no note passes
        ' the filter, including a pick list that matches no note, no file is created and the
        ' caller gets the exception.
        If Not NotesExist Then Throw New Exception("There are no project notes to print")
        cReport.CreateAndShow(cOpts.ReportFile)
        RaiseEvent PrintProgress("Printing Complete")
    End Sub
End Class
