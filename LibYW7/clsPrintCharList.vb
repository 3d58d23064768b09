' Builds an HTML-style character sheet for every character in the project and hands it to
' clsReport, which writes it to the chosen file and shows it. Print checks the file name first,
' then writes a title block, then one outer row per character holding a details table and a
' picture cell, followed by a full-width rule. The many Open and Close calls must nest exactly,
' because each one ends the most recently opened table, row or cell.
Option Explicit On
Option Strict On

Imports System.Reflection
Imports LibLorbeto.Compat
Imports LibLorbeto.Globals

Public Class clsPrintCharList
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
        ReportName = "Character List"

    End Sub

    Public Sub Print(cOpts As clsPickOpts) Implements IReport.Print

        ' An empty file name is logged and thrown before the Try block, so the busy cursor is
        ' never set in that case.
        If cOpts.ReportFile.Length = 0 Then
            cLog.Add("Report filename not specified in " & MethodInfo.GetCurrentMethod.Name)
            Throw New Exception("Report filename not specified in " & MethodInfo.GetCurrentMethod.Name)
        End If

        Dim Filename As String = cOpts.ReportFile

        Try

            cSubs.BusyMouse()

            Dim cReport As New clsReport(ReportName)

            cReport.AddTitle()
            cReport.AddCentered(cProject.Title & " by " & cProject.AuthorName)
            cReport.AddBR(2)

            cReport.SetTableBorder(0)
            cReport.OpenTable("")
            ' Uses half the report's table width, rounded by CInt to the nearest integer with
            ' halves going to even: 1000 gives 500, and 999 (499.5) also gives 500.
            cReport.SetTableWidth(CInt(cReport.TableWidth / 2))

            For Each cch As clsCharacter In cProject.Chars

                cReport.OpenRow()
                ' The left cell holds a nested two-column table of three rows: name and AKA with
                ' full name, bio with goals, and notes with description.
                cReport.OpenCell("maxwidth=70%")
                cReport.OpenTable("cellpadding=5")

                cReport.OpenRow()
                cReport.AddCell("Name: <b>" & cch.Title & "</b> (AKA: " & cch.AKA & ")", cReport.Class_Header & " width=50%")
                cReport.AddCell("Full Name: <b>" & cch.FullName & "</b>", cReport.Class_Header & " width=50%")
                cReport.CloseRow()

                cReport.OpenRow()
                cReport.AddCell("Bio: " & cch.Bio, cReport.Class_Header & " width=50%")
                cReport.AddCell("Goals: " & cch.Goals, cReport.Class_Header & " width=50%")
                cReport.CloseRow()

                cReport.OpenRow()
                cReport.AddCell("Notes: " & cch.Notes, cReport.Class_Header & " width=50%")
                cReport.AddCell("Desc: " & cch.DescText, cReport.Class_Header & " width=50%")
                cReport.CloseRow()

                cReport.CloseTable()

                cReport.CloseCell()

                ' The right cell holds a one-cell nested table for the picture, found from the
                ' project's images folder and the character's image file name.
                cReport.OpenCell("maxwidth=30%")
                cReport.OpenTable("cellpadding=5")
                cReport.OpenRow()
                cReport.OpenCell()

                cReport.AddImage(cProject.ImagesFolder, cch.ImageFile)
                cReport.CloseCell()
                cReport.CloseRow()
                cReport.CloseTable()
                cReport.CloseCell()
                cReport.CloseRow()

                cReport.OpenRow()
                ' Spans both outer columns so that the rule separates one character from the next.
                cReport.OpenCell("colspan=2")
                cReport.AddText("<hr>", True)
                cReport.CloseCell()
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
