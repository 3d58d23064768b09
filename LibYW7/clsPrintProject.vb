' Prints the whole project by handing the same options to clsPrintChapter. The chapter printer's
' progress messages are relayed through this class's own PrintProgress event, with the handler
' attached only around that one Print call. A project with no chapters produces nothing.
Option Strict Off
Option Explicit On


Imports LibLorbeto

Public Class clsPrintProject
    Implements IReport
    Private cProject As clsProject

    Property ReportName As String = "yWriter Report" Implements IReport.ReportName

    Public Sub New(ProjectClass As clsProject)
        cProject = ProjectClass
        ReportName = cProject.Title & " by " & cProject.AuthorName
    End Sub

    Sub Print(cOpts As clsPickOpts) Implements IReport.Print
        Dim RepName As String = cOpts.ReportFile

        '--------------------------------------------------------
        Dim colChIDs As clsCollection(Of Integer) = cOpts.colPickedChIDs
        '--------------------------------------------------------

        If cProject.ChapterCount <> 0 Then
            Dim PrtChap As New clsPrintChapter(cProject)
            AddHandler PrtChap.PrintProgress, AddressOf Progress
            RaiseEvent PrintProgress("Printing project ...")
            PrtChap.Print(cOpts)
            RemoveHandler PrtChap.PrintProgress, AddressOf Progress
        End If
    End Sub

    ''' <summary>
    ''' Forwards each chapter-printer message unchanged, so listeners of this report receive them.
    ''' </summary>
    Private Sub Progress(ProgressString As String)
        RaiseEvent PrintProgress(ProgressString)
    End Sub

    Event PrintProgress(ProgressString As String) Implements IReport.PrintProgress

End Class
