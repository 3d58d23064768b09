' Lists, for each tag the user picked, the records carrying that tag, one title per row under a
' bold tag heading in a bordered table. Records supplies the records and is overridable, so a
' subclass can reuse Print for another kind of record. Every item it returns must be an
' XMLClasses.clsBase, or the For Each cast fails at run time. A record with several picked tags
' appears once under each of them.
Option Explicit On
Option Strict On

Imports System.Reflection
Imports LibLorbeto
Imports LibLorbeto.Compat
Imports LibLorbeto.Globals

Public Class clsPrintCharPerTag
    Implements IReport

    ''' <summary>
    ''' Protected so that subclasses overriding Records can reach the project.
    ''' </summary>
    Protected cProject As clsProject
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
        ReportName = "Characters per tag"

    End Sub

    ''' <summary>The records listed under each tag.</summary>
    Protected Overridable Function Records() As IEnumerable
        Return cProject.Chars
    End Function

    Public Sub Print(cOpts As clsPickOpts) Implements IReport.Print

        If cOpts.ReportFile.Length = 0 Then
            cLog.Add("Report filename not specified in " & MethodInfo.GetCurrentMethod.Name)
            Throw New Exception("Report filename not specified in " & MethodInfo.GetCurrentMethod.Name)
        End If

        Dim Filename As String = cOpts.ReportFile
        Dim PickedChap As clsCollection(Of Integer) = cOpts.colPickedChIDs
        Dim PickedTags As clsCollection(Of String) = cOpts.colTags

        Try

            cSubs.BusyMouse()

            Dim cReport As New clsReport(ReportName)

            cReport.AddTitle()
            cReport.AddCentered(cProject.Title & " by " & cProject.AuthorName)
            cReport.AddBR(2)

            cReport.SetTableBorder(1)
            cReport.OpenTable("cellpadding=5")

            ' Tags print in the order of the picked-tags collection, and a tag that no record
            ' carries still gets its heading row with nothing beneath it.
            For Each Tag In PickedTags

                Dim intCount As Integer = 0
                cReport.OpenRow()
                cReport.AddCell(cReport.Bold(Tag), "align=left")
                cReport.CloseRow()

                For Each cch As XMLClasses.clsBase In Records()
                    ' Each record is tested against one tag at a time, so the record list is
                    ' walked once per picked tag.
                    Dim passes As Boolean = cch.PassesTagFilter(Tag)

                    If passes Then
                        intCount += 1
                        cReport.OpenRow()
                        cReport.AddCell(cch.Title)
                        cReport.CloseRow()
                    End If
                Next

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
